' Drives the screen that links a contact to a Zendevio account. It shows whether an account is
' linked and lets the user invite the contact, propose and create a new account, reset its
' password, change its sign-in email or unlink it. Load sets the starting mode and status flags
' from the contact's linked account or from a lookup by the contact's email. Toolbar buttons call
' ProcessCommandAsync, which either acts at once or switches TortenixAccessDisplayMode and sets
' Modified. ZendevioSave then runs PerformSave, which carries out the action for the current mode
' and returns to a view mode. ShowToolBarTool reads the same mode, Modified and flags to decide
' which buttons show, and SendContactInviteEmail stores a time-limited weblink and records a
' templated invitation email.
#Region " Imports "

Imports System.Net.Mail
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels

#End Region

''' <summary>
''' Extends the Zendevio contact collection view model and reuses its DisplayMode, Modified,
''' CurrentListViewModel and ToolBarItems. CurrentListViewModel holds the one account this screen
''' shows or proposes.
''' </summary>
Public Class ZendevioAccessViewModel
    Inherits Zendevio.ViewModels.ZendevioContactViewModelCollection

    ''' <summary>
    ''' Screen modes. The TortenixAccessDisplayMode setter also writes values below 100 to the base
    ''' DisplayMode. EmptyRecord (0), ViewRecord (1), AddRecord (3), ResetPassword (4) and
    ''' ChangeSignIn (5) therefore reach the base class, while DeAssociate (100) stays local to this
    ''' class.
    ''' </summary>
    Public Enum TortenixAccessDisplayModeEnum
        EmptyRecord
        ViewRecord
        AddRecord = 3
        ResetPassword = 4
        ChangeSignIn = 5
        DeAssociate = 100
    End Enum

    ''' <summary>
    ''' When False, ShowToolBarTool returns False for every key, so no toolbar button shows whatever
    ''' the mode.
    ''' </summary>
    Public Property DisplayMenu As Boolean
    Private m_TortenixAccessDisplayMode As TortenixAccessDisplayModeEnum
    ''' <summary>
    ''' The property-changed event and the base DisplayMode update happen only when the value
    ''' actually changes. The contact's toolbar is refreshed on every assignment while a contact is
    ''' held, so visibility that depends on Modified and the flags is also re-read.
    ''' </summary>
    Public Property TortenixAccessDisplayMode As TortenixAccessDisplayModeEnum
        Get
            Return m_TortenixAccessDisplayMode
        End Get
        Set(value As TortenixAccessDisplayModeEnum)
            If (ChangePropertyValue(m_TortenixAccessDisplayMode, value)) Then
                RaisePropertyChanged("TortenixAccessDisplayMode")
                ' Example: setting DeAssociate (100) leaves the base DisplayMode at whatever it
                ' held before, while setting AddRecord (3) passes 3 to it.
                If value < 100 Then
                    MyBase.DisplayMode = value
                End If
            End If
            ' ContactViewModel is assigned at the end of Load. Mode changes made earlier in Load
            ' therefore refresh the toolbar of the previously held contact, or of no contact on
            ' the first load.
            If ContactViewModel IsNot Nothing Then
                ContactViewModel.RefreshToolBar()
            End If
        End Set
    End Property

    Private m_ContactViewModel As ContactViewModel
    ''' <summary>
    ''' Also raises ShowMissingEmail and ShowCreate, since both read this contact's Email.
    ''' </summary>
    Public Property ContactViewModel As ContactViewModel
        Get
            Return m_ContactViewModel
        End Get
        Set(value As ContactViewModel)
            If (ChangePropertyValue(m_ContactViewModel, value)) Then
                RaisePropertyChanged("ContactViewModel")
                RaisePropertyChanged("ShowMissingEmail")
                RaisePropertyChanged("ShowCreate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reset to False at the start of every Load. It is set True only when Load finds the email's
    ''' account already held by another contact.
    ''' </summary>
    Public Property AssociatedContactModelLoaded As Boolean = False
    Private m_AssociatedContactModel As LKContactModel
    ''' <summary>
    ''' Holds the other contact found by Load. Its setter raises the two derived display properties
    ''' below so bound text updates with it.
    ''' </summary>
    Public Property AssociatedContactModel As LKContactModel
        Get
            Return m_AssociatedContactModel
        End Get
        Set(value As LKContactModel)
            If (ChangePropertyValue(m_AssociatedContactModel, value)) Then
                RaisePropertyChanged("AssociatedContactModel")
                RaisePropertyChanged("AssociatedContactName")
                RaisePropertyChanged("AssociatedAddressLine")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns an empty string when no contact is held. Otherwise it returns first and last name
    ''' joined by one space, so two empty names give a single space.
    ''' </summary>
    Public ReadOnly Property AssociatedContactName As String
        Get
            If AssociatedContactModel Is Nothing Then
                Return ""
            Else
                Return AssociatedContactModel.FirstName & " " & AssociatedContactModel.LastName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Joins the non-empty address parts with line breaks. Every part after AddressLine1 is
    ''' prefixed with vbNewLine, so an empty AddressLine1 with Town "T" gives vbNewLine &amp; "T".
    ''' AddressLine1 "A" and Town "T", with the rest empty, gives "A" &amp; vbNewLine &amp; "T".
    ''' </summary>
    Public ReadOnly Property AssociatedAddressLine As String
        Get
            Dim AddressLine As String = ""
            If AssociatedContactModel Is Nothing = False Then
                If AssociatedContactModel.AddressLine1 <> "" Then
                    AddressLine = AssociatedContactModel.AddressLine1
                End If
                If AssociatedContactModel.AddressLine2 <> "" Then
                    AddressLine = AddressLine & vbNewLine & AssociatedContactModel.AddressLine2
                End If
                If AssociatedContactModel.Town <> "" Then
                    AddressLine = AddressLine & vbNewLine & AssociatedContactModel.Town
                End If
                If AssociatedContactModel.County <> "" Then
                    AddressLine = AddressLine & vbNewLine & AssociatedContactModel.County
                End If
                If AssociatedContactModel.PostCode <> "" Then
                    AddressLine = AddressLine & vbNewLine & AssociatedContactModel.PostCode
                End If
            End If
            Return AddressLine

        End Get
    End Property


    Private m_ShowZendevioAccountExists As Boolean = False
    ''' <summary>
    ''' Set by Load when an account exists for the email but no contact holds it, and by PerformSave
    ''' after an unlink. While True it suppresses both ShowMissingEmail and ShowCreate and hides
    ''' CreateZendevio.
    ''' </summary>
    Public Property ShowZendevioAccountExists As Boolean
        Get
            Return m_ShowZendevioAccountExists
        End Get
        Set(value As Boolean)
            If (ChangePropertyValue(m_ShowZendevioAccountExists, value)) Then
                RaisePropertyChanged("ShowZendevioAccountExists")
                RaisePropertyChanged("ShowMissingEmail")
                RaisePropertyChanged("ShowCreate")
            End If
        End Set
    End Property

    Private m_ShowZendevioAccountExistsButInUse As Boolean
    ''' <summary>
    ''' Set by Load when the email's account is already held by the contact in
    ''' AssociatedContactModel. While True it hides Invite and CreateZendevio and suppresses
    ''' ShowMissingEmail and ShowCreate.
    ''' </summary>
    Public Property ShowZendevioAccountExistsButInUse As Boolean
        Get
            Return m_ShowZendevioAccountExistsButInUse
        End Get
        Set(value As Boolean)
            If (ChangePropertyValue(m_ShowZendevioAccountExistsButInUse, value)) Then
                RaisePropertyChanged("ShowZendevioAccountExistsButInUse")
                RaisePropertyChanged("ShowMissingEmail")
                RaisePropertyChanged("ShowCreate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' True only when neither account flag is set and there is no contact or its Email is empty.
    ''' With both flags False it is the opposite of ShowCreate; with either flag True both are
    ''' False.
    ''' </summary>
    Public ReadOnly Property ShowMissingEmail As Boolean
        Get
            If ShowZendevioAccountExists Or ShowZendevioAccountExistsButInUse Then
                Return False
            Else
                If ContactViewModel Is Nothing OrElse ContactViewModel.Email = "" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Example: flags False and Email "x" gives True. Flags False and Email "" gives False, and
    ''' ShowMissingEmail is True instead.
    ''' </summary>
    Public ReadOnly Property ShowCreate As Boolean
        Get
            If ShowZendevioAccountExists Or ShowZendevioAccountExistsButInUse Then
                Return False
            Else
                If ContactViewModel Is Nothing OrElse ContactViewModel.Email = "" Then
                    Return False
                Else
                    Return True
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Each label property below passes a key, written equal to its own name, and an English text
    ''' to Language.GetLanguageString. The key is a separate string, so renaming the property does
    ''' not rename the key.
    ''' </summary>
    Public ReadOnly Property NoZendevioAccount_Label As String
        Get
            Return Language.GetLanguageString("NoZendevioAccount_Label", "No Zendevio Account Associated")
        End Get
    End Property
    Public ReadOnly Property Invite_Label As String
        Get
            Return Language.GetLanguageString("Invite_Label", "A Zendevio Account for this contacts email does exists.  Click the INVITE button to send an email to this contact allowing them to associate their account with this contact record")
        End Get
    End Property
    Public ReadOnly Property AssociatedAlready_Label As String
        Get
            Return Language.GetLanguageString("AssociatedAlready_Label", "A Zendevio Account for this contacts email does exists but it is associated with a different Contact with the following details.")
        End Get
    End Property
    Public ReadOnly Property MergedContact_Label As String
        Get
            Return Language.GetLanguageString("MergedContact_Label", "If this is the same person you should amend the details so that the contacts are automatically merged.")
        End Get
    End Property
    Public ReadOnly Property DifferentPerson_Label As String
        Get
            Return Language.GetLanguageString("DifferentPerson_Label", "If it is a different person then they will require a unique email.")
        End Get
    End Property
    Public ReadOnly Property Deassociate_Label As String
        Get
            Return Language.GetLanguageString("Deassociate_Label", "If this contact is the one that should be associated to the Zendevio Account you will need to first de-associate it from the other contact")
        End Get
    End Property
    Public ReadOnly Property EmailNotHeld_Label As String
        Get
            Return Language.GetLanguageString("EmailNotHeld_Label", "An Email address is not held.  You will need to add an email address before you can associate the contact with a Zendevio Account ")
        End Get
    End Property

    Public ReadOnly Property ZendevioInvite_Label As String
        Get
            Return Language.GetLanguageString("ZendevioInvite_Label", "A Zendevio Account for this contacts email does not exists. Click the Invite button to send out an Invitation for this contact to create an account and associate it with you (Recommended)")
        End Get
    End Property
    Public ReadOnly Property ZendevioCreate_Label As String
        Get
            Return Language.GetLanguageString("ZendevioCreate_Label", "Alternativly click the CREATE button to create a new Zendevio account for the Contact. This will send an email informing the contact that you created an account but you will also need to send an invite in order for the Contact to associate their Zendevio Account with this contact record.")
        End Get
    End Property

    Public ReadOnly Property ZendevioSave_Label As String
        Get
            Return Language.GetLanguageString("ZendevioSave_Label", "When you click the Create button the system will display the proposed Zendevio account details.  If you are happy with the details click the Save Zendevio Details button to save the account and send the details to the Contact")
        End Get
    End Property

    Public ReadOnly Property ResetPassword_Label As String
        Get
            Return Language.GetLanguageString("ResetPassword_Label", "Click the Save Icon to reset the password and send the user an email.  The user will be advised to change this password when they sign in")
        End Get
    End Property

    Public ReadOnly Property ExistingSignIn_Label As String
        Get
            Return Language.GetLanguageString("ExistingSignIn_Label", "Existing Sign In : ")
        End Get
    End Property

    Public ReadOnly Property ResetSignIn_label As String
        Get
            Return Language.GetLanguageString("ResetSignIn_label", "Click the Save Icon to reset the Sign In to this and send the user an email to the new address.")
        End Get
    End Property

    Public ReadOnly Property DeassociateAccount_Label As String
        Get
            Return Language.GetLanguageString("DeassociateAccount_Label", "Click the Save Icon to de-associate this Zendevio account from this contact")
        End Get
    End Property
    Public ReadOnly Property Email_Label As String
        Get
            Return Language.GetLanguageString("Email_Label", "Email : ")
        End Get
    End Property

    ''' <summary>
    ''' Appends seven buttons to the base ToolBarItems and returns that same list. Each ButtonPath
    ''' is path markup for the icon. Each visibility lambda calls ShowToolBarTool with the button's
    ''' key whenever it is evaluated, so these keys must match the Case labels in ShowToolBarTool
    ''' and ProcessCommandAsync.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        ' ZendevioSave runs PerformSave for whichever mode is current.
        Me.ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ZendevioSave", .ToolBarToolTip = "Save Zendevio Changes", .ButtonPath = "M15.062988,18.227001L26.71701,18.227001 26.71701,19.617993 15.062988,19.617993z M8.9299927,15.815C10.889008,16.323002,12.444,17.831997,13.016998,19.764004L1.9429932,19.764004C2.5020142,17.883999 3.9880066,16.41 5.868988,15.863996 6.0240173,16.830998 6.6470032,17.557995 7.3959961,17.557995 8.1579895,17.557995 8.7910156,16.806996 8.9299927,15.815z M19.786011,14.181997L26.674988,14.181997 26.674988,15.573003 19.786011,15.573003z M7.4230042,11.562001C8.5310059,11.562001 9.427002,12.459996 9.427002,13.566999 9.427002,14.672002 8.5310059,15.569997 7.4230042,15.569997 6.3179932,15.569997 5.4219971,14.672002 5.4219971,13.566999 5.4219971,12.459996 6.3179932,11.562001 7.4230042,11.562001z M23.669006,6.5810001L23.669006,9.7550032 29.697998,9.7550032 29.697998,6.5810001z M0,4.7229984L19.973999,4.7229984 19.973999,5.8560016 1.1010132,5.8560016 1.1010132,21.904995 27.505005,21.904995 27.505005,12.909002 28.735016,12.909002 28.735016,23.104 0,23.104z M27.52301,2.3090048L28.225006,2.3090048 28.225006,4.4670017 27.52301,4.4670017z M24.144012,1.8209986L24.144012,4.9930026 28.747009,4.9930026 28.747009,1.8209986z M23.738007,0L29.256012,0 31.994995,2.2519984 31.994995,6.2109973 32,6.2109973 32,11.479001 21.386993,11.479001 21.386993,6.2109973 21.391998,6.2109973 21.391998,2.3450002C21.391998,1.0520016,22.444,-2.1456162E-07,23.738007,0z", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ZendevioSave")})

        ' ZendevioView shows only in the pending modes AddRecord, ResetPassword, ChangeSignIn and
        ' DeAssociate, and leaves them without saving.
        Me.ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ZendevioView", .ToolBarToolTip = "View Zendevio Details", .ButtonPath = "M18.277003,20.78302C16.674008,20.78302 15.374005,22.082031 15.374005,23.684998 15.374005,25.289001 16.674008,26.588013 18.277003,26.588013 19.879999,26.588013 21.178995,25.289001 21.178995,23.684998 21.178995,22.082031 19.879999,20.78302 18.277003,20.78302z M18.277003,19.090027C20.816004,19.090027 22.872996,21.147034 22.872996,23.684998 22.872996,24.637024 22.584009,25.520996 22.088007,26.255005L22.042002,26.321045 25.960001,30.588989 24.422007,32 20.487009,27.716003 20.467997,27.726013C19.816996,28.080017 19.070002,28.281006 18.277003,28.281006 15.73901,28.281006 13.680004,26.223999 13.680004,23.684998 13.680004,21.147034 15.73901,19.090027 18.277003,19.090027z M1.8319998,16.877014L1.8319998,17.822021 17.784008,17.822021 17.784008,16.877014z M1.8319998,14.122009L1.8319998,15.06604 17.784008,15.06604 17.784008,14.122009z M1.8319998,7.1890259L1.8319998,8.1350098 11.284009,8.1350098 11.284009,7.1890259z M1.8319998,3.4089966L1.8319998,5.2990112 15.90501,5.2990112 15.90501,3.4089966z M0,0L17.374996,0 21.765009,4.5650024 21.765009,19.312988 21.585001,19.157043C20.622004,18.362 19.387995,17.884033 18.045008,17.884033 16.508999,17.884033 15.116009,18.507996 14.107998,19.517029L13.997998,19.632019 1.8319998,19.632019 1.8319998,20.577026 13.277004,20.577026 13.148007,20.799988C12.891003,21.273987,12.700009,21.788025,12.588009,22.332031L12.579006,22.387024 1.8319998,22.387024 1.8319998,23.332031 12.478009,23.332031 12.475003,23.453003C12.475003,24.796997,12.952999,26.031006,13.747998,26.994019L13.818005,27.074036 0,27.074036z", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ZendevioView")})

        ' ResetPassword only generates a password and switches mode; the server call waits for
        ' ZendevioSave.
        Me.ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ResetPassword", .ToolBarToolTip = "Reset Zendevio Account Password", .ButtonPath = "M26.370026,0L27.606018,3.3800069 27.650024,3.3800069 28.908997,0 30.854004,1.1040043 28.46701,3.9100056 28.490021,3.9759846 32,3.269991 32,5.4989956 28.46701,4.8829983 28.446014,4.9469937 30.854004,7.6650122 28.888,8.814 27.628998,5.3890103 27.584015,5.41199 26.304016,8.814 24.404022,7.6650122 26.768005,4.9039944 26.768005,4.8590115 23.298004,5.4989956 23.298004,3.269991 26.723022,3.9539815 26.744019,3.9100056 24.404022,1.1269841z M14.723022,0L15.958008,3.3800069 16.003021,3.3800069 17.262024,0 19.206024,1.1040043 16.819,3.9100056 16.843018,3.9759846 20.352997,3.269991 20.352997,5.4989956 16.819,4.8829983 16.796997,4.9469937 19.206024,7.6650122 17.240021,8.814 15.981018,5.3890103 15.936005,5.41199 14.654999,8.814 12.757019,7.6650122 15.120026,4.9039944 15.120026,4.8590115 11.651001,5.4989956 11.651001,3.269991 15.075012,3.9539815 15.097015,3.9100056 12.757019,1.1269841z M3.0720215,0L4.3080139,3.3800069 4.3529968,3.3800069 5.6110229,0 7.5550232,1.1040043 5.1690063,3.9100056 5.1930237,3.9759846 8.7030029,3.269991 8.7030029,5.4989956 5.1690063,4.8829983 5.1480103,4.9469937 7.5550232,7.6650122 5.5899963,8.814 4.3300171,5.3890103 4.2860107,5.41199 3.0050049,8.814 1.105011,7.6650122 3.4690247,4.9039944 3.4690247,4.8590115 0,5.4989956 0,3.269991 3.4240112,3.9539815 3.4460144,3.9100056 1.105011,1.1269841z", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ResetPassword")})

        ' ChangeSignIn switches to a mode where NewSignInEmail is entered; it is checked and
        ' applied in PerformSave.
        Me.ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ChangeSignIn", .ToolBarToolTip = "Change Zendevio Account Sign In", .ButtonPath = "M11.552225,14.262946C11.892217,15.06995,12.330216,15.821961,12.836207,16.522947L3.0813175,26.278892C2.6553192,26.704916 2.6563187,27.398882 3.0823169,27.825884 3.5073073,28.250869 4.2032988,28.250869 4.6292966,27.825884L14.279185,18.172905C15.478177,19.307911,16.916164,20.187912,18.513147,20.732954L18.513147,22.466894C18.513147,23.016941,18.065155,23.464937,17.515157,23.464937L14.771184,23.464937 14.771184,26.208885C14.771184,26.758932,14.32319,27.206928,13.7742,27.206928L11.030227,27.206928 11.030227,29.950874C11.030227,30.50086,10.581227,30.948856,10.032237,30.948856L7.2362626,30.948856 6.5392793,31.645876C6.114281,32.071901 1.8413252,32.296873 0.77233651,31.228885 -0.29765126,30.159858 -0.071648174,25.886924 0.35434201,25.459924z M25.373073,3.3809685C23.581085,3.3809687 22.129104,4.8350035 22.129104,6.6249749 22.129104,8.417998 23.581085,9.8709952 25.373073,9.8709952 27.165045,9.8709952 28.618032,8.417998 28.618032,6.6249749 28.618032,4.8350035 27.165045,3.3809687 25.373073,3.3809685z M22.25511,0C27.636049,1.024282E-07 32,4.361983 32,9.743981 32,15.125919 27.636049,19.488939 22.25511,19.488939 16.873165,19.488939 12.510207,15.125919 12.510207,9.743981 12.510207,4.361983 16.873165,1.024282E-07 22.25511,0z", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ChangeSignIn")})

        ' DeAssociate marks the screen modified; the unlink itself happens in PerformSave.
        Me.ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "DeAssociate", .ToolBarToolTip = "De-Associate this Zendevio account from this Contact", .ButtonPath = "M16,18.402051C16.199997,18.402051,16.5,18.402051,16.699997,18.502086L16.600006,18.702033C16.300003,19.402036 16.199997,20.202012 16.199997,20.902015 16.199997,21.901999 16.399994,22.901984 16.800003,23.70196L16.800003,23.801995C15.699997,24.201953 14.5,24.002005 13.699997,23.101994 12.699997,21.901999 12.800003,20.202012 14,19.102052 14.600006,18.602059 15.300003,18.402051 16,18.402051z M20.699997,17.502101L19.399994,18.80207 21.5,20.902015 19.399994,23.002021 20.699997,24.301989 22.800003,22.201983 24.899994,24.301989 26.199997,23.002021 24.100006,20.902015 26.199997,18.80207 24.899994,17.502101 22.800003,19.602046z M22.699997,15.802112C25.5,15.802112 27.800003,18.102067 27.800003,20.902015 27.800003,23.70196 25.5,26.001977 22.699997,26.001977 19.899994,26.001977 17.600006,23.70196 17.600006,20.902015 17.699997,18.102067 19.899994,15.802112 22.699997,15.802112z M15.800003,9.8022002C17.300003,9.8022002 18.800003,10.102184 20.199997,10.70215 22,11.502188 23.600006,13.002166 25.199997,14.702092L25.399994,14.902101 25.199997,14.802128C24.399994,14.502144 23.600006,14.302134 22.699997,14.302134 21.199997,14.302134 19.899994,14.802128 18.800003,15.602103L18.699997,15.702078 18.600006,15.602103C15.800003,13.902116,13.5,14.502144,10,17.702048L9.8000031,17.902059 6.5,14.2021 6.6999969,14.002151C9.3000031,11.302178,12.600006,9.9021749,15.800003,9.8022002z M15.799234,0.0022701618C15.999701,-0.00077140914 16.199993,-0.00077033614 16.399994,0.0023559924 18.899994,0.0023557626 21.300003,0.50234845 23.5,1.6023077 27.600006,3.9022621 30.100006,6.1022424 32,8.2021874L28.100006,11.702136C26.300003,9.7021655 24.199997,7.8022298 21.399994,6.3022517 15.399994,3.6022789 7.6000061,6.0022682 3.6000061,10.502203L3.3999939,10.70215 0,6.8022441 0.19999695,6.6022348C3.2031279,3.1148094,9.5847654,0.096558265,15.799234,0.0022701618z", .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeAssociate")})

        ' Invite sends the invitation at once, with no mode change or save step.
        Me.ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Invite", .ToolBarToolTip = "Invite the Zendevio Member with this email to associate their accouunt", .ButtonPath = "M16.79575,22.894002C17.695761,22.894002 18.295729,23.593984 18.295729,24.394002 18.295729,25.192983 17.695761,25.993001 16.79575,25.993001 15.895768,25.993001 15.295786,25.292989 15.295786,24.494008 15.295786,23.69399 15.995773,22.894002 16.79575,22.894002z M16.59577,17.096002L16.995758,17.096002C18.69474,17.096002 20.294724,17.895011 21.294708,19.194999 21.394682,19.395011 21.494688,19.594993 21.494688,19.795005 21.494688,20.395011 21.0947,20.895011 20.394697,20.895011L20.294724,20.895011C19.894705,20.895011 19.594721,20.694999 19.394711,20.395011 18.794745,19.594993 17.795734,19.094993 16.695776,19.194999 15.595785,19.295005 14.5958,19.795005 14.096798,20.694999L13.996809,20.895011C13.7968,21.093986 13.496816,21.193992 13.196817,21.293998 12.896818,21.293998 12.59682,21.193992 12.396826,20.99401 12.196832,20.795005 12.096827,20.594993 12.096827,20.295005 12.096827,20.094993 12.196832,19.795005 12.296821,19.594993 13.196817,18.194999 14.795794,17.195001 16.59577,17.096002z M16.095778,8.4980125C16.395762,8.5980186 16.695776,8.5980186 16.895754,8.5980186 20.594706,8.5980186 24.093649,10.296992 26.092613,13.09701 26.292624,13.39599 26.492632,13.696009 26.492632,14.096003 26.492632,15.096002 25.793636,15.895989 24.593641,15.895989 23.993645,15.895989 23.393677,15.596002 22.993658,14.995995 21.494688,12.997003 18.994722,11.896998 16.295773,11.997004 13.596806,12.097011 11.096841,13.596003 9.897853,15.696008L9.7978641,15.796014C9.7978641,15.895989 9.6978589,15.995995 9.59787,15.995995 9.2978707,16.395989 8.7978784,16.596002 8.297885,16.596002 7.2978998,16.696008 6.3989106,15.895989 6.3989106,14.995995 6.3989106,14.596002 6.4989153,14.196009 6.6989094,13.89599 8.5978843,10.697017 12.196832,8.6979942 16.095778,8.4980125z M15.49578,0L16.395762,0C22.693676,-2.2080167E-07 28.392599,3.2990097 31.591559,8.2980003 31.791538,8.5980186 31.991547,8.8980064 31.991547,9.2980003 32.091551,10.296992 31.291544,11.097011 30.191586,11.197017 29.49259,11.197017 28.992598,10.796992 28.592579,10.197017 25.793636,5.9980134 20.994694,3.2990097 15.695774,3.5989975 10.297856,3.8990154 5.6989237,7.0980191 3.1989594,11.896998 2.8999678,12.296991 2.3999749,12.59701 1.8999822,12.59701 0.89999626,12.697016 0.10000467,11.896998 0,10.896998 0,10.497004 0.10000467,10.097011 0.29999865,9.7969932 3.1989594,4.2990093 8.7978784,0.39999351 15.49578,0z", .ToolBarItemVisibleAction = Function() ShowToolBarTool("Invite")})

        ' CreateZendevio builds a proposed account and enters AddRecord. Nothing is created on the
        ' server until ZendevioSave.
        Me.ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "CreateZendevio", .ToolBarToolTip = "Create a Zendevio Account and Associate to this Contact", .ButtonPath = "M17.001022,14.99998L28.001022,14.99998 28.001022,16.99998 17.001022,16.99998z M17.001012,9.9999948L28.001012,9.9999948 28.001012,11.999994 17.001012,11.999994z M9.0490112,6.5C7.9460115,6.5 7.0490112,7.3969998 7.0490112,8.5 7.0490112,9.6029997 7.9460115,10.5 9.0490112,10.5 10.152011,10.5 11.049011,9.6029997 11.049011,8.5 11.049011,7.3969998 10.152011,6.5 9.0490112,6.5z M17.001012,4.9999943L28.001012,4.9999943 28.001012,6.9999948 17.001012,6.9999948z M9.0490112,4.5C11.255011,4.5 13.049011,6.2939997 13.049011,8.5 13.049011,10.085562 12.122228,11.458285 10.781808,12.105021L10.64244,12.168118 10.831479,12.210938C13.272531,12.820312,15.049011,14.75,15.049011,18L13.049011,18C13.049011,15 11.255011,14 9.0490112,14 6.8430109,14 5.0490112,15 5.0490112,18L3.0490112,18C3.0490112,14.75,4.8254919,12.820312,7.2665434,12.210938L7.4555826,12.168118 7.3162136,12.105021C5.9757938,11.458285 5.0490112,10.085562 5.0490112,8.5 5.0490112,6.2939997 6.8430109,4.5 9.0490112,4.5z M3,2C2.448,2,2,2.448,2,3L2,19C2,19.552,2.448,20,3,20L29,20C29.552,20,30,19.552,30,19L30,3C30,2.448,29.552,2,29,2z M3,0L29,0C30.654,0,32,1.3459997,32,3L32,19C32,20.654,30.654,22,29,22L3,22C1.3460007,22,0,20.654,0,19L0,3C0,1.3459997,1.3460007,0,3,0z", .ToolBarItemVisibleAction = Function() ShowToolBarTool("CreateZendevio")})


        Return Me.ToolBarItems
    End Function

    ''' <summary>
    ''' Returns True or False for the known keys. Any other key returns Nothing, because Case Else
    ''' leaves ShowTool unset. The checks read the mode, Modified, CurrentListViewModel,
    ''' ContactViewModel and the two account flags, so the answer changes whenever any of these
    ''' change.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        If DisplayMenu = False Then Return False

        Dim ShowTool As Boolean? = Nothing

        Select Case ToolBarItemKey
            Case "ZendevioSave"
                ' Example: in AddRecord the button shows even with Modified False. In ViewRecord
                ' it shows only after an edit sets Modified through TextChangedCommand.
                ShowTool = Modified Or (TortenixAccessDisplayMode <> TortenixAccessDisplayModeEnum.ViewRecord AndAlso TortenixAccessDisplayMode <> TortenixAccessDisplayModeEnum.EmptyRecord)

            Case "ZendevioView"
                ShowTool = TortenixAccessDisplayMode <> TortenixAccessDisplayModeEnum.ViewRecord AndAlso TortenixAccessDisplayMode <> TortenixAccessDisplayModeEnum.EmptyRecord

            Case "ResetPassword"
                ' Offered only for an account whose CreationType is "LocalAccount" and whose
                ' ItemModel.IsAdded() is False. It is hidden while a reset is already pending.
                ShowTool = TortenixAccessDisplayMode <> TortenixAccessDisplayModeEnum.ResetPassword AndAlso CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.CreationType = "LocalAccount" AndAlso CurrentListViewModel.ItemModel.IsAdded() = False

            Case "ChangeSignIn"
                ' Same conditions as ResetPassword, but hidden while a sign-in change is pending.
                ShowTool = TortenixAccessDisplayMode <> TortenixAccessDisplayModeEnum.ChangeSignIn AndAlso CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.CreationType = "LocalAccount" AndAlso CurrentListViewModel.ItemModel.IsAdded() = False

            Case "DeAssociate"
                ' Requires a loaded account and a ZendevioContactID on the contact. It is
                ' hidden while an unlink is pending.
                ShowTool = TortenixAccessDisplayMode <> TortenixAccessDisplayModeEnum.DeAssociate AndAlso CurrentListViewModel IsNot Nothing AndAlso ContactViewModel.ZendevioContactID IsNot Nothing

            Case "Invite"
                ' Offered only in EmptyRecord, with an email present and the email's account not
                ' held by another contact. It stays available when ShowZendevioAccountExists is
                ' True, the case Invite_Label describes.
                ShowTool = TortenixAccessDisplayMode = TortenixAccessDisplayModeEnum.EmptyRecord AndAlso ContactViewModel IsNot Nothing AndAlso ContactViewModel.Email <> "" AndAlso ShowZendevioAccountExistsButInUse = False

            Case "CreateZendevio"

                ' Create needs an email, no known account for it, and no ZendevioContactID on
                ' the contact.
                ShowTool = (TortenixAccessDisplayMode = TortenixAccessDisplayModeEnum.ViewRecord Or TortenixAccessDisplayMode = TortenixAccessDisplayModeEnum.EmptyRecord) AndAlso ContactViewModel IsNot Nothing AndAlso ContactViewModel.Email <> "" AndAlso ShowZendevioAccountExists = False AndAlso ShowZendevioAccountExistsButInUse = False AndAlso ContactViewModel.ZendevioContactID Is Nothing

            Case Else
        End Select

        Return ShowTool

    End Function

    Private m_TextChangedCommand As Object
    ''' <summary>
    ''' Created on first read through the ICommandFactory resolved from Bootstrapper, then cached
    ''' for later reads.
    ''' </summary>
    Public ReadOnly Property TextChangedCommand() As Object
        Get
            If m_TextChangedCommand Is Nothing Then
                Dim CommandFactory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_TextChangedCommand = CommandFactory.CreateTextChangedCommandInstance(AddressOf TextChangedCommandExecute, AddressOf TextChangedCommandCanExecute)
            End If
            Return m_TextChangedCommand
        End Get
    End Property

    ''' <summary>
    ''' Any text change marks the screen modified, which on its own is enough to show ZendevioSave.
    ''' </summary>
    Public Sub TextChangedCommandExecute(ByVal parameter As Object)
        Modified = True
    End Sub

    ''' <summary>
    ''' Returns True every time, so the command is never disabled.
    ''' </summary>
    Public Function TextChangedCommandCanExecute(ByVal parameter As Object) As Boolean

        Return True

    End Function

    ''' <summary>
    ''' Prepares the screen for a contact. Given a linked account model, it enters ViewRecord and
    ''' wraps the model as CurrentListViewModel. Without one, it enters EmptyRecord and looks up an
    ''' account by the contact's email to set one of the two account flags. It returns an empty
    ''' ServerReplyContext on success, or the failing lookup's reply converted by
    ''' ToServerReplyContext.
    ''' </summary>
    Public Async Function Load(ZendevioContactModel As Zendevio.Models.ZendevioContactModel, ContactViewModel As ContactViewModel) As Task(Of ServerReplyContext)

        Dim ReplyContext As New ServerReplyContext

        AssociatedContactModelLoaded = False

        'If the contact already has an association with Tortenix
        If ZendevioContactModel Is Nothing Then
            TortenixAccessDisplayMode = TortenixAccessDisplayModeEnum.EmptyRecord

            Dim ZendevioADProxy As ZendevioADProxy = New ZendevioADProxy()
            ' Uses the ContactViewModel parameter, which hides the property of the same name; the
            ' property is only assigned near the end. This lookup reads with
            ' ZendevioContactReadEnum.None.
            Dim GetZendevioContactModelReplyContext As ServerModelListReplyContext(Of Zendevio.Models.ZendevioContactModel) = Await ZendevioADProxy.GetUserBySignInAsync(ContactViewModel.Email, Zendevio.Models.ZendevioEnums.ZendevioContactReadEnum.None)

            If GetZendevioContactModelReplyContext.Success = True Then

                ' No account for the email sets neither flag, so ShowCreate or ShowMissingEmail
                ' decides what the screen offers.
                If GetZendevioContactModelReplyContext.ModelList.Count > 0 Then
                    Dim ContactProxy As ContactProxy = New ContactProxy()
                    ' Only the first matching account is checked. Its ZendevioID is looked up
                    ' among contacts to see whether some contact already holds it.
                    Dim ContactLookupByZendevioContactIDReplyContext As ServerModelListReplyContext(Of LKContactModel) = Await ContactProxy.ContactLookupByZendevioContactIDAsync(GetZendevioContactModelReplyContext.ModelList(0).ZendevioID, False)
                    If ContactLookupByZendevioContactIDReplyContext.Success = True Then
                        ' If a contact is found, the account is held by another contact, shown
                        ' through AssociatedContactModel. If none is found, the account exists but
                        ' is free, and Invite stays offered.
                        If ContactLookupByZendevioContactIDReplyContext.ModelList.Count > 0 Then
                            AssociatedContactModelLoaded = True
                            AssociatedContactModel = ContactLookupByZendevioContactIDReplyContext.ModelList(0)
                            ShowZendevioAccountExistsButInUse = True
                        Else
                            ShowZendevioAccountExists = True
                        End If
                    Else
                        ' Returning here skips the ContactViewModel assignment and the Modified
                        ' reset at the end of the method.
                        Return ContactLookupByZendevioContactIDReplyContext.ToServerReplyContext()
                    End If
                End If

            Else

                Return GetZendevioContactModelReplyContext.ToServerReplyContext()

            End If

        Else
            ' A linked account goes straight to ViewRecord. No email lookup is made, and the
            ' account flags are left as they were.
            TortenixAccessDisplayMode = TortenixAccessDisplayModeEnum.ViewRecord
            CurrentListViewModel = New Zendevio.ViewModels.ZendevioContactViewModel(Me, False, ZendevioContactModel)
        End If

        ' Assigned last, so its setter raises ShowMissingEmail and ShowCreate after the flags
        ' above are settled.
        Me.ContactViewModel = ContactViewModel
        ' Clears Modified so a fresh load shows no pending save unless the mode itself is pending.
        MyBase.Modified = False
        Return ReplyContext

    End Function

    ''' <summary>
    ''' Before an account is made for the contact: the contact's email, which becomes the
    ''' account's sign-in, must be given and no other account may use it already (the same
    ''' check ChangeSignIn makes).
    ''' </summary>
    Private Async Function ValidateUser() As Task(Of Boolean)
        ' Each failing case shows a message and returns False. PerformSave creates the account
        ' only on True.
        If String.IsNullOrWhiteSpace(ContactViewModel.Email) Then
            BaseViewModel.DisplayErrorMessage("Create User", "An email address is needed before " & ContactViewModel.DisplayName & " can be given a sign in")
            Return False
        End If
        ' Reads with ZendevioContactReadEnum.All. Any match at all blocks creation, not only one
        ' held by this contact.
        Dim CheckEmailReplyContext As ServerModelListReplyContext(Of Zendevio.Models.ZendevioContactModel) = Await New ZendevioADProxy().GetUserBySignInAsync(ContactViewModel.Email, Zendevio.Models.ZendevioEnums.ZendevioContactReadEnum.All)
        If CheckEmailReplyContext.Success = False Then
            BaseViewModel.DisplayErrorMessage("Get User", "Cannot connect to Zendevio - Please Try Later " & CheckEmailReplyContext.ErrorContext.Message)
            Return False
        End If
        If CheckEmailReplyContext.ModelList.Count > 0 Then
            BaseViewModel.DisplayErrorMessage("Get User", "This Sign In is already in use by " & CheckEmailReplyContext.ModelList(0).GivenName & " " & CheckEmailReplyContext.ModelList(0).Surname)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Runs the saved action for the current mode. EmptyRecord and ViewRecord have no Case, so
    ''' saving in those modes does nothing. Where a case exits early or a create fails, the mode and
    ''' Modified stay as they were, so the user can correct the input and save again.
    ''' </summary>
    Private Async Function PerformSave() As Task
        Select Case TortenixAccessDisplayMode

            Case TortenixAccessDisplayModeEnum.ResetPassword


                Dim ZendevioADProxy As ZendevioADProxy = New ZendevioADProxy()
                ' Sends the password that the ResetPassword command generated and placed on
                ' CurrentListViewModel.
                Dim ZendevioResetPasswordReplyContext As ServerReplyContext = Await ZendevioADProxy.ResetUserPasswordAsync(CurrentListViewModel.ZendevioID, CurrentListViewModel.Password, False)
                If ZendevioResetPasswordReplyContext.Success = False Then
                    BaseViewModel.DisplayErrorMessage("Reset Password", ZendevioResetPasswordReplyContext.ErrorContext.Message)
                End If
                ' Runs even when the reset failed, so a failed reset also returns to ViewRecord
                ' with Modified cleared.
                TortenixAccessDisplayMode = TortenixAccessDisplayModeEnum.ViewRecord
                MyBase.Modified = False

            Case TortenixAccessDisplayModeEnum.ChangeSignIn

                Dim ZendevioADProxy As ZendevioADProxy = New ZendevioADProxy()
                ' Checks the new sign-in against every existing account before changing it. A
                ' failed check or an existing match exits with the mode still ChangeSignIn and
                ' Modified unchanged.
                Dim CheckEmailReplyContext As ServerModelListReplyContext(Of Zendevio.Models.ZendevioContactModel) = Await ZendevioADProxy.GetUserBySignInAsync(CurrentListViewModel.NewSignInEmail, Zendevio.Models.ZendevioEnums.ZendevioContactReadEnum.All)
                If CheckEmailReplyContext.Success = False Then
                    BaseViewModel.DisplayErrorMessage("Get User", "Cannot connect to Zendevio - Please Try Later " & CheckEmailReplyContext.ErrorContext.Message)
                    Exit Function
                End If

                If CheckEmailReplyContext.ModelList.Count > 0 Then
                    BaseViewModel.DisplayErrorMessage("Get User", "This Sign In is already in use by " & CheckEmailReplyContext.ModelList(0).GivenName & " " & CheckEmailReplyContext.ModelList(0).Surname)
                    Exit Function
                End If

                Dim ChangeSignInReplyContext As ServerReplyContext = Await ZendevioADProxy.UpdateUserSignInAsync(CurrentListViewModel.ZendevioID, CurrentListViewModel.NewSignInEmail)
                If ChangeSignInReplyContext.Success = False Then
                    BaseViewModel.DisplayErrorMessage("Reset Password", ChangeSignInReplyContext.ErrorContext.Message)
                Else
                    ' The local copy of the sign-in is updated only after the server accepted the
                    ' change.
                    CurrentListViewModel.EmailSignIn = CurrentListViewModel.NewSignInEmail
                End If

                ' Reached after both a successful update and a failed one.
                TortenixAccessDisplayMode = TortenixAccessDisplayModeEnum.ViewRecord
                MyBase.Modified = False

            Case TortenixAccessDisplayModeEnum.DeAssociate
                ' Unlinking clears the contact's link and the shown account locally. No proxy is
                ' called in this branch.
                ContactViewModel.ZendevioContactID = Nothing
                ContactViewModel.ZendevioContactModel = Nothing
                CurrentListViewModel = Nothing
                TortenixAccessDisplayMode = TortenixAccessDisplayModeEnum.ViewRecord
                ' Two assignments are made in turn. Entering DeAssociate left the base
                ' DisplayMode at its previous value, so the first step passes 1 to it and the
                ' second passes 0. Each step also raises TortenixAccessDisplayMode and
                ' refreshes the toolbar. The screen ends in EmptyRecord.
                TortenixAccessDisplayMode = TortenixAccessDisplayModeEnum.EmptyRecord
                ' Marks that an account for the email exists. This hides CreateZendevio and both
                ' status texts but leaves Invite available in EmptyRecord.
                ShowZendevioAccountExists = True
                Modified = False
                Exit Function

            Case TortenixAccessDisplayModeEnum.AddRecord

                'Check the user has a valid email

                If Await ValidateUser() = True Then

                    Dim ZendevioADProxy As ZendevioADProxy = New ZendevioADProxy()
                    ' Sends the proposed model that the CreateZendevio command stored on the
                    ' contact, together with the web portal address for the current customer and
                    ' the live or test setting.
                    Dim CreateZendevioContactReplyContext As ServerModelReplyContext(Of Zendevio.Models.ZendevioContactModel) = Await ZendevioADProxy.CreateUserAsync(ContactViewModel.ZendevioContactModel, Tortenix.Models.WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, EnsembleViewModel.CurrentCustomer.CustomerPrefix))

                    If CreateZendevioContactReplyContext.Success = True Then

                        'Update the model with the ZendevioId
                        CurrentListViewModel = New Zendevio.ViewModels.ZendevioContactViewModel(Me, True, CreateZendevioContactReplyContext.Model)
                        ' The model returned by the server replaces the proposal, with its
                        ' Guid.Empty ZendevioID, both here and on the contact.
                        ContactViewModel.ZendevioContactModel = CreateZendevioContactReplyContext.Model
                        ' The invite is sent before AddRecord is left. It reports its own errors
                        ' and cannot stop the mode change below.
                        Await SendContactInviteEmail()
                        TortenixAccessDisplayMode = TortenixAccessDisplayModeEnum.ViewRecord
                        MyBase.Modified = False

                    Else
                        ' On failure the mode stays AddRecord and Modified stays True, so
                        ' ZendevioSave can be pressed again.
                        BaseViewModel.DisplayErrorMessage("Create Zendevio Account", CreateZendevioContactReplyContext.ErrorContext.Message)
                    End If

                End If

        End Select

    End Function

    ''' <summary>
    ''' Handles every toolbar key, matching Param against the key strings used in DefineMenuToolBar.
    ''' Each handled key returns CommandReplyContext(True). An exception is shown through
    ''' DisplayErrorMessage and, like an unknown key, ends in CommandReplyContext(False).
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Try

            Select Case Param

                Case "ZendevioSave"
                    Await PerformSave()
                    Return New CommandReplyContext(True)

                Case "ZendevioView"
                    ' Acts as cancel. It returns to EmptyRecord or ViewRecord depending on
                    ' whether the contact has a ZendevioContactID, and it discards Modified.
                    If ContactViewModel.ZendevioContactID Is Nothing Then
                        TortenixAccessDisplayMode = TortenixAccessDisplayModeEnum.EmptyRecord
                    Else
                        TortenixAccessDisplayMode = TortenixAccessDisplayModeEnum.ViewRecord
                    End If
                    MyBase.Modified = False
                    Return New CommandReplyContext(True)

                Case "ResetPassword"

                    ' The password is generated before the mode changes, so it is already on
                    ' CurrentListViewModel when the mode switches. PerformSave sends this same
                    ' value.
                    CurrentListViewModel.Password = CoreFunctions.GeneratePassword(8)
                    TortenixAccessDisplayMode = TortenixAccessDisplayModeEnum.ResetPassword
                    Return New CommandReplyContext(True)

                Case "ChangeSignIn"
                    ' Modified is not set, but ZendevioSave still shows because the mode is
                    ' neither ViewRecord nor EmptyRecord.
                    TortenixAccessDisplayMode = TortenixAccessDisplayModeEnum.ChangeSignIn
                    Return New CommandReplyContext(True)

                Case "DeAssociate"
                    TortenixAccessDisplayMode = TortenixAccessDisplayModeEnum.DeAssociate
                    ' Sets Modified so the save is pending; the unlink happens only in
                    ' PerformSave.
                    MyBase.Modified = True
                    Return New CommandReplyContext(True)

                Case "Invite"
                    ' Sends straight away and leaves the mode and Modified untouched.
                    Await SendContactInviteEmail()
                    Return New CommandReplyContext(True)

                Case "CreateZendevio"

                    'Check that a user with the same email does not already exits.
                    'If it does stick a message up 

                    Dim ZendevioADProxy As ZendevioADProxy = New ZendevioADProxy()
                    ' Read with ZendevioContactReadEnum.All before any account is proposed. A
                    ' failed lookup and an existing account both return to ViewRecord with no
                    ' proposal.
                    Dim GetZendevioContactModelReplyContext As ServerModelListReplyContext(Of Zendevio.Models.ZendevioContactModel) = Await ZendevioADProxy.GetUserBySignInAsync(ContactViewModel.Email, Zendevio.Models.ZendevioEnums.ZendevioContactReadEnum.All)

                    If GetZendevioContactModelReplyContext.Success = False Then
                        BaseViewModel.DisplayErrorMessage("Create Zendevio Account", "Cannot connect to Zendevio - Please Try Later " & GetZendevioContactModelReplyContext.ErrorContext.Message)
                        TortenixAccessDisplayMode = TortenixAccessDisplayModeEnum.ViewRecord
                        Return New CommandReplyContext(True)
                    End If

                    If GetZendevioContactModelReplyContext.ModelList.Count > 0 Then
                        BaseViewModel.DisplayErrorMessage("Create Zendevio Account", "A Zendevio account already exists for this contact's Private Email of " & ContactViewModel.Email & ". You cannot therefore create a Zendevio account with this email")
                        TortenixAccessDisplayMode = TortenixAccessDisplayModeEnum.ViewRecord
                        Return New CommandReplyContext(True)
                    End If

                    ' The proposed account is built from the contact's fields. Nationality is set
                    ' empty and a fresh password is generated.
                    Dim ZendevioContactModel As New Zendevio.Models.ZendevioContactModel

                    ZendevioContactModel.Addressline2 = ContactViewModel.AddressLine2
                    ZendevioContactModel.City = ContactViewModel.Town
                    ZendevioContactModel.CountryCode = ContactViewModel.CountryCode
                    ZendevioContactModel.DisplayName = ContactViewModel.FirstName & " " & ContactViewModel.LastName
                    ZendevioContactModel.GivenName = ContactViewModel.FirstName
                    ZendevioContactModel.Landline = ContactViewModel.LandLine1
                    ZendevioContactModel.Mobile = ContactViewModel.Mobile1
                    ZendevioContactModel.Nationality = ""
                    ZendevioContactModel.Password = CoreFunctions.GeneratePassword(8)
                    ZendevioContactModel.PostalCode = ContactViewModel.PostCode
                    ZendevioContactModel.StreetAddress = ContactViewModel.AddressLine1
                    ZendevioContactModel.Surname = ContactViewModel.LastName
                    ZendevioContactModel.Title = ContactViewModel.Title
                    ' Starts as Guid.Empty. After CreateUserAsync in PerformSave, the returned
                    ' model replaces this one.
                    ZendevioContactModel.ZendevioID = System.Guid.Empty

                    ' Suffix counter for ZendevioName; 0 means no suffix.
                    Dim NumberIncrement As Integer = 0

                    Do
                        'Need to create a unique Zendevio name so need to test it
                        ZendevioContactModel.ZendevioName = ZendevioContactModel.GivenName & ZendevioContactModel.Surname

                        If NumberIncrement > 0 Then
                            ZendevioContactModel.ZendevioName &= NumberIncrement
                        End If

                        Dim ZendevioContactProxy As New Zendevio.DataProxy.ZendevioContactProxy()
                        Dim GetZendevioContactByZendevioNameReplyContext As ServerModelListReplyContext(Of Zendevio.Models.ZendevioContactModel) = Await ZendevioContactProxy.GetZendevioContactByZendevioNameAsync(ZendevioContactModel.ZendevioName)

                        ' The loop ends when a lookup succeeds with no match. A failed
                        ' lookup returns to ViewRecord with no proposal.
                        If GetZendevioContactByZendevioNameReplyContext.Success = True Then
                            If GetZendevioContactByZendevioNameReplyContext.ModelList.Count = 0 Then
                                Exit Do
                            End If
                        Else
                            BaseViewModel.DisplayErrorMessage("Create Zendevio Account", "Cannot connect to Zendevio - Please Try Later " & GetZendevioContactByZendevioNameReplyContext.ErrorContext.Message)
                            TortenixAccessDisplayMode = TortenixAccessDisplayModeEnum.ViewRecord
                            Return New CommandReplyContext(True)
                        End If

                        ' Reached only when the tried name is already taken.
                        NumberIncrement += 1

                    Loop

                    ' The contact's email becomes the single sign-in name, typed "emailAddress".
                    ' It is the same value the GetUserBySignInAsync lookups in this class search
                    ' for.
                    ZendevioContactModel.SignInNamesList = New List(Of Zendevio.Models.SignInNames)
                    ZendevioContactModel.SignInNamesList.Add(New Zendevio.Models.SignInNames With {.Type = "emailAddress", .Value = ContactViewModel.Email})
                    ' The proposal is shown as CurrentListViewModel and stored on the contact.
                    ' PerformSave's AddRecord case sends ContactViewModel.ZendevioContactModel to
                    ' CreateUserAsync.
                    CurrentListViewModel = New Zendevio.ViewModels.ZendevioContactViewModel(Me, True, ZendevioContactModel)
                    ContactViewModel.ZendevioContactModel = ZendevioContactModel
                    ' AddRecord with Modified True shows ZendevioSave and ZendevioView, so the
                    ' user can either save or abandon the proposal.
                    TortenixAccessDisplayMode = TortenixAccessDisplayModeEnum.AddRecord
                    MyBase.Modified = True
                    Return New CommandReplyContext(True)

            End Select

        Catch ex As Exception
            ' Shows the exception under Param, then falls through to the False reply below.
            BaseViewModel.DisplayErrorMessage(Param, ex)

        End Try

        ' Reached on an exception or on a key that no Case handles.
        Return New CommandReplyContext(False)

    End Function

    ''' <summary>
    ''' Records an invitation email for the contact. The steps run in order, and each failure shows
    ''' a message and stops: sender work email, the HTML and then the plain ZendevioInvite template,
    ''' contact type, stored weblink, then the email activity. A success message appears only when
    ''' the activity list is saved.
    ''' </summary>
    Public Async Function SendContactInviteEmail() As Task

        Dim ZendevioSenderEmail As String

        'Need to select the email the invitation will be sent from
        ZendevioSenderEmail = CType(EnsembleViewModel.CurrentUser, ContactBaseModel).ContactModel.WorkEmail
        ' The current user's WorkEmail is the sender. Without it, nothing is fetched or stored.
        If ZendevioSenderEmail = "" Then
            BaseViewModel.DisplayErrorMessage("Send Invitation", "In order to send an Invitation you must have a Work Email defined on your contact record")
            Exit Function
        End If

        'Send an email to the user saying that a zendevio account has been issued for them
        'First, get the email template - which has plain and html content
        'Userviewmodel of the new user(new contact) - needed to pick up their email address 

        Dim ZendevioSenderDisplayAs As String = CType(EnsembleViewModel.CurrentUser, ContactBaseModel).ContactModel.WorkEmail

        Dim EmailRich As String = ""
        Dim EmailPlain As String = ""
        Dim Subject As String

        ' Both template formats are fetched with one proxy inside Using, so it is disposed on
        ' every exit, including the early ones.
        Using EmailTemplateProxy As New EmailTemplateProxy

            Dim GetHTMLEmailTemplateReplyContext As ServerObjectReplyContext(Of String) = Await EmailTemplateProxy.GetResolvedEmailTemplateAsync(EmailTemplateModel.EmailTemplateTypeEnum.ZendevioInvite, EmailTemplateModel.EmailTemplateFormatEnum.HTML, Nothing, False)
            If GetHTMLEmailTemplateReplyContext.Success = False Then
                BaseViewModel.DisplayErrorMessage("Send Invitation - Get HTML Email", GetHTMLEmailTemplateReplyContext.ErrorContext, Nothing)
                Exit Function
            Else
                EmailRich = GetHTMLEmailTemplateReplyContext.ReplyObject
            End If

            Dim GetMailTemplateReplyContext As ServerObjectReplyContext(Of String) = Await EmailTemplateProxy.GetResolvedEmailTemplateAsync(EmailTemplateModel.EmailTemplateTypeEnum.ZendevioInvite, EmailTemplateModel.EmailTemplateFormatEnum.Plain, Nothing, False)
            If GetMailTemplateReplyContext.Success = False Then
                BaseViewModel.DisplayErrorMessage("Send Invitation - Get Plain Email", GetMailTemplateReplyContext.ErrorContext, Nothing)
                Exit Function
            Else
                EmailPlain = GetMailTemplateReplyContext.ReplyObject
            End If

        End Using

        'object models for the emails - pick up the email address of the specified User
        Dim SendToEmailAddress As String = ContactViewModel.Email
        ' The contact's Email is preferred. WorkEmail is used only when Email is empty, and may
        ' itself be empty.
        If SendToEmailAddress = "" Then
            SendToEmailAddress = ContactViewModel.WorkEmail
        End If

        ' The subject embeds the business name from the current configuration.
        Subject = "Invitation to access the " & EnsembleViewModel.CurrentConfiguration.BusinessName & " online portal"

        Dim ContactType As Tortenix.Models.CommunicationInfo.CommunicationLinkTypeEnum = Nothing

        ' ContactCategory is tested as bit flags: bit value 32 or 512 set gives Ledger, anything
        ' else gives Student. Example: category 544 (512 + 32) matches the first test, and
        ' category 0 gives Student.
        If (ContactViewModel.ContactCategory And 32) <> 0 Then
            'Just set it as whatever as it does not really matter and cannot the CorrespondenceLink look at the domain model
            ContactType = Tortenix.Models.CommunicationInfo.CommunicationLinkTypeEnum.Ledger
        ElseIf (ContactViewModel.ContactCategory And 512) <> 0 Then
            ContactType = Tortenix.Models.CommunicationInfo.CommunicationLinkTypeEnum.Ledger
        Else
            ContactType = Tortenix.Models.CommunicationInfo.CommunicationLinkTypeEnum.Student
        End If

        ' Compares against the enum's default value, so whether this can match depends on the
        ' numeric values of Ledger and Student.
        If ContactType = Nothing Then
            BaseViewModel.DisplayMessage("Send Invitation", "An Invitation to access your portal cannot be sent to " & ContactViewModel.DisplayName & " due to the contact type")
            Exit Function

        End If

        'To allow the user to access the portal we will now place a weblink in the database
        Dim WebLinkProxy As WebLinkProxy = New WebLinkProxy()
        ' Each invite stores a new weblink with a fresh Guid. It is keyed on the contact's ID,
        ' carries the sender's first name and expires seven days from local now. It is stored
        ' before the email, so a later failure leaves this weblink saved.
        Dim WebLinkModel As New Tortenix.Models.WebLinkModel With {.WebLink = Guid.NewGuid(), .WebLinkType = ContactType, .WebLinkKey = ContactViewModel.ID, .WebLinkInfo = CType(EnsembleViewModel.CurrentUser, ContactBaseModel).ContactModel.FirstName, .ExpiresDateTime = Date.Now.AddDays(7)}
        Dim UpdateWebLinkReplyContext As ServerReplyContext = Await WebLinkProxy.UpdateWebLinkAsync(WebLinkModel, False)
        If UpdateWebLinkReplyContext.Success = False Then
            BaseViewModel.DisplayErrorMessage("Send Invitation", String.Format("An email inviting {0} to be a user failed due to error - {1}", ContactViewModel.DisplayName, UpdateWebLinkReplyContext.ErrorContext.Message))
            Exit Function
        End If

        Dim WebLinkAddress As String = ""
        ' Example: portal address "P", CustomerID 12 and weblink G give
        ' "P/Account/Weblink/12?weblink=G".
        WebLinkAddress = String.Format("{0}/Account/Weblink/{1}?weblink={2}", Tortenix.Models.WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, EnsembleViewModel.CurrentCustomer.CustomerPrefix), EnsembleViewModel.CurrentCustomer.CustomerID.ToString, WebLinkModel.WebLink.ToString)

        ' Placeholder names and their values on the next line are two pipe-separated lists matched
        ' by position. The pairs are BusinessName, the contact's first name as UserName, the
        ' sender's first name as IssueUserName, and the weblink as WebPortalAddress. A new
        ' placeholder needs its value at the same position.
        Dim EmailBodyPairs As String = "{BusinessName}" & "|" & "{UserName}" & "|" & "{IssueUserName}" & "|" & "{WebPortalAddress}"

        Dim EmailPairs As String = EnsembleViewModel.CurrentConfiguration.BusinessName & "|" & ContactViewModel.FirstName & "|" & CType(EnsembleViewModel.CurrentUser, ContactBaseModel).ContactModel.FirstName & "|" & WebLinkAddress

        ''Now have all the elements to send the email

        Dim CommunicationInfoModel As New Tortenix.Models.CommunicationInfo() With {.ContactID = ContactViewModel.ID, .Email = SendToEmailAddress, .FirstName = ContactViewModel.FirstName, .ContactName = ContactViewModel.LastName, .Individual = True, .Mobile = ContactViewModel.Mobile1, .Title = ContactViewModel.Title, .LinkType = ContactType, .LinkID = ContactViewModel.ID}

        ' The email is recorded as a contact activity from the current user and sender address,
        ' with the plain and HTML bodies and the two placeholder lists.
        Dim ContactActivityViewModelCollection As New ContactActivityViewModelCollection()
        ContactActivityViewModelCollection.AddContactActivityViewModel(EnsembleViewModel.CurrentUser.UserID, ZendevioSenderEmail, CommunicationInfoModel, Subject, EmailPlain, EmailRich, EmailBodyPairs, EmailPairs, Nothing)

        ' The activity is stored only when UpdateListAsync succeeds; on failure the weblink stored
        ' above remains.
        Dim UpdateListReplyContext As ServerReplyContext = Await ContactActivityViewModelCollection.UpdateListAsync()
        If UpdateListReplyContext.Success = False Then
            BaseViewModel.DisplayErrorMessage("Send User Invite", UpdateListReplyContext.ErrorContext, Nothing)
            Exit Function
        End If

        ' Shown only after every step above has succeeded.
        BaseViewModel.DisplayMessage("Send Invitation", "Invitation has been sent to " & ContactViewModel.DisplayName)

    End Function


End Class
