' Base view model behind a database connection and registration wizard. It holds the lists of
' known and favourite connections and the chosen connection. Its toggles read and write
' process-wide settings on ProxyHelper, BaseProxy and Bootstrapper rather than fields of their
' own, so every reader of those settings sees each change. Most of its surface is localised label
' text built from a key and an English fallback, and some required-field markers change with
' DisplayMode. Derived classes must supply the asynchronous server steps, which each take a
' ServerReplyContext and return one, and the customer proxy; they also share the sync counters,
' queue, lock and cancellation source declared here.
Imports System.Collections.Concurrent
Imports System.Threading
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Enums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Zendevio.Models.Culture
Imports Zendevio.Models.Files
Imports Zendevio.Models.User
Imports Zendevio.ViewModels
Imports System.ComponentModel
Imports Tortenix.Core.Models
Imports System.Runtime.InteropServices
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Xperios.Shared.Models
Imports Tortenix.Xperios.Shared.DataProxy.SQLite

Partial Public MustInherit Class DatabaseManagerViewModel
    Inherits BaseViewModel
    Implements IHelpPopup

#Region "Constants"
    ''' <summary>
    ''' Default count of 2500 held as a constant, so every use inside the class reads the same
    ''' figure and it cannot be changed at run time.
    ''' </summary>
    Private Const DefaultTake As Integer = 2500
#End Region


#Region "Variables - Public"
    ''' <summary>
    ''' Plain auto-properties with no change notification, so a bound view does not refresh when
    ''' these flags are set from code; they start False.
    ''' </summary>
    Public Property GetTasksInProgress As Boolean = False
    Public Property AbortWorkerProcesses As Boolean = False

    ''' <summary>
    ''' Indicates that we have a specific rule regarding the first Sync - if we have some comflicting IDs whilst in Offline Local Standalone Mode we do NOT perform an UPDATE before a COPY
    ''' </summary>
    Public Property ValidateLocalSyncDatabase As Boolean = False
    ''' <summary>
    ''' Starts False like the validation flag above and raises no notification; it is an ordinary
    ''' instance flag, so a new instance starts with it cleared again.
    ''' </summary>
    Public Property FirstSyncOfThisSession As Boolean = False

    ''' <summary>
    ''' No initialiser, so it holds the Boolean default of False until assigned.
    ''' </summary>
    Public Property TasksAreRunning As Boolean
#End Region

#Region "Variables - Private"
    ''' <summary>
    ''' Sync bookkeeping counters with no notification; they start at zero on each new instance.
    ''' </summary>
    Private Property TablesToSync As Integer
    Private Property SyncTableCnt As Integer
    Private Property ThreadCnt As Integer
    ''' <summary>
    ''' Assigned once by its initialiser, so every read returns the same object and a SyncLock on it
    ''' within this instance always uses one monitor.
    ''' </summary>
    Private Property ThreadLock As Object = New Object()
    ''' <summary>
    ''' Not initialised here, so it is Nothing until a Stopwatch is assigned.
    ''' </summary>
    Private Property SyncSW As Stopwatch
    ''' <summary>
    ''' A BlockingCollection supports producer/consumer use: Take blocks until an item arrives or
    ''' CompleteAdding is called, and adding after CompleteAdding throws. It starts as Nothing and
    ''' must be created before use.
    ''' </summary>
    Private Property SyncUpdateQueue As BlockingCollection(Of SyncBean)
    ''' <summary>
    ''' Public, unlike the surrounding sync fields, so code outside the class can call Cancel on it;
    ''' it is Nothing until assigned.
    ''' </summary>
    Public Property SyncCancellationTokenSource As CancellationTokenSource
    ''' <summary>
    ''' Callback taking three strings and a flag; it is Nothing until assigned, so invoking it unset
    ''' throws.
    ''' </summary>
    Private Property DisplayMessageAction As Action(Of String, String, String, Boolean)
#End Region

#Region "Properties"
    ''' <summary>
    ''' The server steps below take the incoming ServerReplyContext and return one as a Task, which
    ''' lets a caller pass the result of one step into the next and stop on a failed context.
    ''' </summary>
    Protected MustOverride Function VerifyCustomerAssociationAsync(ServerReplyContext As ServerReplyContext) As Task(Of ServerReplyContext)
    ''' <summary>
    ''' Receives the customer list reply as well as the running context.
    ''' </summary>
    Protected MustOverride Function GetCurrentUserAndCustomerDetailsAsync(ServerReplyContext As ServerReplyContext, CustomerServerReplyContext As ServerModelListReplyContext(Of CustomerModel)) As Task(Of ServerReplyContext)
    ''' <summary>
    ''' Also receives the Guid identifying whose configuration and user are updated.
    ''' </summary>
    Protected MustOverride Function UpdateConfigurationAndUserAsync(ServerReplyContext As ServerReplyContext, ZendevioID As Guid) As Task(Of ServerReplyContext)

    ''' <summary>
    ''' Derived classes decide which proxy to return for the master database and which for the
    ''' selected one.
    ''' </summary>
    Protected MustOverride Function GetCustomerProxy(UseMasterDatabase As Boolean) As ICustomerProxy

    ''' <summary>
    ''' Returns the same constant string on each read, with no localisation or notification.
    ''' </summary>
    Public ReadOnly Property WindowIcon As String
        Get
            Return "M16.6875,43.4995803833008L16.6875,71.0620803833008 24.9375,71.0620803833008 28.77392578125,70.8291702270508 32.126953125,70.1304397583008 34.99658203125,68.9658889770508 37.3828125,67.3355178833008 39.25927734375,65.2803421020508 40.599609375,62.8413772583008 41.40380859375,60.0186233520508 41.671875,56.8120803833008 41.42578125,53.6919631958008 40.6875,50.987865447998 39.45703125,48.699779510498 37.734375,46.827709197998 35.51953125,45.371654510498 32.8125,44.331615447998 29.61328125,43.7075881958008 25.921875,43.4995803833008 16.6875,43.4995803833008z M8.8125,36.3745803833008L27.28125,36.3745803833008 32.36865234375,36.7027053833008 36.849609375,37.6870803833008 40.72412109375,39.3277053833008 43.9921875,41.6245803833008 46.5864219665527,44.519115447998 48.4394493103027,47.952709197998 49.5512657165527,51.925365447998 49.921875,56.4370803833008 49.5102500915527,61.0015335083008 48.2753868103027,65.1323928833008 46.2172813415527,68.8296585083008 43.3359375,72.0933303833008 39.75439453125,74.7593460083008 35.595703125,76.6636428833008 30.85986328125,77.8062210083008 25.546875,78.1870803833008 16.6875,78.1870803833008 16.6875,103.593330383301 8.8125,103.593330383301 8.8125,36.3745803833008z"
        End Get
    End Property

#End Region

    Private m_DisplayMode As DisplayModeEnum
    ''' <summary>
    ''' Wizard page selector. Its setter notifies only for DisplayMode itself; the mode-dependent
    ''' labels below are recomputed only when they are read again.
    ''' </summary>
    Public Property DisplayMode As DisplayModeEnum
        Get
            Return m_DisplayMode
        End Get
        Set(value As DisplayModeEnum)
            ' Notification is raised only when ChangePropertyValue reports a change, so assigning
            ' the current mode again raises nothing.
            If ChangePropertyValue(Of DisplayModeEnum)(m_DisplayMode, value) Then RaisePropertyChanged("DisplayMode")
        End Set
    End Property

    ''' <summary>
    ''' Mirrors BaseProxy.LiveConnection on each read; no notification is raised when that shared
    ''' value changes.
    ''' </summary>
    Public ReadOnly Property AllowDatabaseRegister() As Boolean
        Get
            Return Tortenix.Core.BaseProxy.LiveConnection
        End Get
    End Property
    ''' <summary>
    ''' This is the date/time that the system was last synchronised.
    ''' </summary>
    Public Property LastSyncDateTime() As DateTime = CDate("01-Jan-2000")
    ''' <summary>
    ''' Starts True rather than False, so it reads as cancelled until some code clears it.
    ''' </summary>
    Public Property Cancelled As Boolean = True

    Private m_DatabaseConnections As List(Of DataConnection)
    ''' <summary>
    ''' The full connection list. Replacing the list raises notification; adding to or removing from
    ''' the same list instance does not.
    ''' </summary>
    Public Property DatabaseConnections() As List(Of DataConnection)
        Get
            Return m_DatabaseConnections
        End Get
        Set(value As List(Of DataConnection))
            If ChangePropertyValue(Of List(Of DataConnection))(m_DatabaseConnections, value) Then
                RaisePropertyChanged("DatabaseConnections")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Needs DatabaseConnections to be set first, because a query over Nothing throws.
    ''' </summary>
    Public ReadOnly Property AvailableDatabaseConnections As List(Of DataConnection)
        Get
            ' Builds a new sorted copy on each read, so sorting never changes the stored list and
            ' edits to the returned list do not reach it.
            Return (From x As DataConnection In Me.DatabaseConnections
                    Order By x.ConnectionName).ToList()
        End Get
    End Property

    Private m_FavoriteDatabaseConnections As List(Of DataConnection)
    Public Property FavoriteDatabaseConnections() As List(Of DataConnection)
        Get
            Return m_FavoriteDatabaseConnections
        End Get
        Set(value As List(Of DataConnection))
            If ChangePropertyValue(Of List(Of DataConnection))(m_FavoriteDatabaseConnections, value) Then
                RaisePropertyChanged("FavoriteDatabaseConnections")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unlike the property above this returns a deferred query, so the favourites are sorted again
    ''' on each enumeration and reflect the list contents at that moment;
    ''' FavoriteDatabaseConnections must not be Nothing when it is enumerated.
    ''' </summary>
    Public ReadOnly Property AvailableFavoriteDatabaseConnections() As IEnumerable(Of DataConnection)
        Get
            Return From x As DataConnection In Me.FavoriteDatabaseConnections
                   Order By x.ConnectionName
        End Get
    End Property


    Private m_SelectedDataConnection As DataConnection
    ''' <summary>
    ''' Raises notification only when the assigned connection differs from the current one, so
    ''' assigning the same connection again raises nothing.
    ''' </summary>
    Public Property SelectedDataConnection As DataConnection
        Get
            Return m_SelectedDataConnection
        End Get
        Set(value As DataConnection)
            If ChangePropertyValue(Of DataConnection)(m_SelectedDataConnection, value) Then
                RaisePropertyChanged("SelectedDataConnection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds an earlier selection with no notification; it starts as Nothing.
    ''' </summary>
    Public Property Previous_SelectedDataConnection As DataConnection = Nothing

    ''' <summary>
    ''' Callback with no notification, unlike CancelAction below, so a binding will not see it
    ''' replaced.
    ''' </summary>
    Public Property CloseAction As Action

    Private m_CancelAction As Action
    ''' <summary>
    ''' Raises notification when a different delegate is assigned.
    ''' </summary>
    Public Property CancelAction As Action
        Set(value As Action)
            If ChangePropertyValue(Of Action)(m_CancelAction, value) Then
                RaisePropertyChanged("CancelAction")
            End If

        End Set
        Get
            Return m_CancelAction
        End Get
    End Property

    Private m_EmulateUser As String

    ''' <summary>
    ''' Raises notification only when the text changes.
    ''' </summary>
    Public Property EmulateUser As String

        Get
            Return m_EmulateUser
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_EmulateUser, value) Then RaisePropertyChanged("EmulateUser")
        End Set
    End Property

    ''' <summary>
    ''' Reads Bootstrapper.InSupportMode on each get, so the emulation field is shown only in
    ''' support mode.
    ''' </summary>
    Public ReadOnly Property EmulateUserVisible As Boolean
        Get
            Return Bootstrapper.InSupportMode
        End Get
    End Property


    ''' <summary>
    ''' LocalDirect, Staging and Production act as a radio group: all three getters compare the one
    ''' shared ProxyHelper.DataMgrInstance, so at most one reads True. Each setter selects its own
    ''' instance whatever value is assigned and raises notification for all three so every bound
    ''' option refreshes.
    ''' </summary>
    Public Property LocalDirect As Boolean
        Set
            ' Only DataMgrInstance changes here; APIConnectorInstance keeps whatever Staging or
            ' Production last set.
            ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.LocalDirect
            RaisePropertyChanged("LocalDirect")
            RaisePropertyChanged("Production")
            RaisePropertyChanged("Staging")
        End Set
        Get
            Return ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.LocalDirect
        End Get
    End Property

    Public Property Staging As Boolean
        Set
            ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.Staging
            ' Staging and Production set both DataMgrInstance and APIConnectorInstance to the same
            ' instance.
            ProxyHelper.APIConnectorInstance = DataMgrInstanceEnum.Staging
            RaisePropertyChanged("Staging")
            RaisePropertyChanged("Production")
            RaisePropertyChanged("LocalDirect")
        End Set
        Get
            Return ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.Staging
        End Get
    End Property


    ''' <summary>
    ''' Selects the live server instance; the getter reads True only while DataMgrInstance is
    ''' LiveServer.
    ''' </summary>
    Public Property Production As Boolean
        Set
            ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.LiveServer
            ProxyHelper.APIConnectorInstance = DataMgrInstanceEnum.LiveServer
            RaisePropertyChanged("Production")
            RaisePropertyChanged("Staging")
            RaisePropertyChanged("LocalDirect")
        End Set
        Get
            Return ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.LiveServer
        End Get
    End Property
    ''' <summary>
    ''' Backed by the shared BaseProxy.WorkOffline, so changing it here changes offline mode for all
    ''' code reading BaseProxy.
    ''' </summary>
    Public Property WorkOffline As Boolean
        Set(value As Boolean)
            ' The shared value is assigned explicitly after the change check, and notification is
            ' raised only when the check reports a change.
            If ChangePropertyValue(Of Boolean)(Tortenix.Core.BaseProxy.WorkOffline, value) Then
                Tortenix.Core.BaseProxy.WorkOffline = value
                RaisePropertyChanged("WorkOffline")
            End If
        End Set
        Get
            Return Tortenix.Core.BaseProxy.WorkOffline
        End Get
    End Property

    ''' <summary>
    ''' Backed by the shared Bootstrapper.InShowIDsMode; the getter reads that shared flag, so other
    ''' code reading Bootstrapper sees the same value.
    ''' </summary>
    Public Property ShowIDs As Boolean
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(Bootstrapper.InShowIDsMode, value) Then RaisePropertyChanged("ShowIDs")
        End Set
        Get
            Return Bootstrapper.InShowIDsMode
        End Get
    End Property

#Region " Help Popup Properties "
    ''' <summary>
    ''' Always reads False; the setter discards the value, so the help popup cannot be switched on
    ''' through this view model.
    ''' </summary>
    Public Property HelpPopupEnabled As Boolean Implements IHelpPopup.HelpPopupEnabled
        Get
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property


    ''' <summary>
    ''' Each label below asks the language lookup for a key and passes English fallback text; the
    ''' lookup runs again on each read, and nothing here raises notification when the language
    ''' changes.
    ''' </summary>
    Public ReadOnly Property SelectLanguage_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SelectLanguage_Label", "Please select your language")
        End Get
    End Property

    Public ReadOnly Property SelectLanguageDsc_Label As String
        Get
            ' The suffix is appended outside the lookup, so it stays the same in every language.
            Return XperiosLanguage.GetLanguageString("SelectLanguageDsc_Label", "Select the language you would like to use whilst running") & " Xperios"
        End Get
    End Property

    Public ReadOnly Property Language_Label As String
        Get
            ' The key differs from the property name; renaming the property must not change the
            ' key, or the translated text is no longer found.
            Return XperiosLanguage.GetLanguageString("LanguageDsc", "Language")
        End Get
    End Property

    Public ReadOnly Property DatabaseWizard_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DatabaseWizard_Label", "Tortenix Database Connection Wizard")
        End Get
    End Property

    Public ReadOnly Property DatabaseRegistration_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DatabaseRegistration_Label", "Database Registration")
        End Get
    End Property

    Public ReadOnly Property DatabaseAssociation_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DatabaseAssociation_Label", "You are not Associated with a database")
        End Get
    End Property

    Public ReadOnly Property SingleUserDatabase_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SingleUserDatabase_Label", "1. Register a New Single User Database and add you as the User")
        End Get
    End Property

    Public ReadOnly Property MultiUserDatabase_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("MultiUserDatabase_Label", "2. Register a New Multi User Database for your organisation adding you as a user")
        End Get
    End Property

    Public ReadOnly Property AskTortenixSupport_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AskTortenixSupport_Label", "Exit this option and ask a Tortenix Support to send you an ivitation")
        End Get
    End Property

    Public ReadOnly Property EnterContactDetails_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("EnterContactDetails_Label", "Please Enter Contact Details")
        End Get
    End Property

    Public ReadOnly Property EnterUserDetails_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("EnterUserDetails_Label", "Enter your Details")
        End Get
    End Property

    Public ReadOnly Property EnterOrganisationDetails_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("EnterOrganisationDetails_Label", "Enter your Organisation Details")
        End Get
    End Property

    Public ReadOnly Property SelectDatabaseFavourites_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SelectDatabaseFavourites_Label", "Select Database from Favourites")
        End Get
    End Property

    Public ReadOnly Property SelectDatabaseAllConnections_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SelectDatabaseAllConnections_Label", "Select Database from All your Connections")
        End Get
    End Property

    Public ReadOnly Property OfflineDatabase_Label As String
        Get
            ' One of the longer messages; as with the others, editing the fallback text changes
            ' only the default and not any existing translations stored under the key.
            Return XperiosLanguage.GetLanguageString("OfflineDatabase_Label", "You are currently offline and so registering for a database is not possible.  Please exit Ensemble and try again later when you have an internet connection")
        End Get
    End Property

    Public ReadOnly Property Next_Label As String
        Get
            ' Reads the Next_ToolTip key, not Next_Label, so it shares its translation with that
            ' tooltip.
            Return XperiosLanguage.GetLanguageString("Next_ToolTip", "Next")
        End Get
    End Property

    Public ReadOnly Property Back_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Back_Label", "Back")
        End Get
    End Property

    Public ReadOnly Property ProgressBar_Label As String
        Get
            ' The colon is appended after the lookup, so translations must not include it.
            Return XperiosLanguage.GetLanguageString("ProgressBar", "Progress") & ":"
        End Get
    End Property

    Public ReadOnly Property TuitionAndFinance_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TuitionAndFinance_Label", "Tuition and Finance Settings")
        End Get
    End Property

    Public ReadOnly Property MixedMode_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("MixedMode_Label", "Mixed Mode")
        End Get
    End Property

    Public ReadOnly Property AdultMode_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AdultMode_Label", "Adult Mode")
        End Get
    End Property

    Public ReadOnly Property ChildMode_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ChildMode_Label", "Child Mode")
        End Get
    End Property

    Public ReadOnly Property PupilDsc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PupilDsc_Label", "Enter the name you use for Pupils. For example, Students.")
        End Get
    End Property

    Public ReadOnly Property EnterSchools_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("EnterSchools_Label", "Please Enter Schools")
        End Get
    End Property

    Public ReadOnly Property SetUpSchools_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SetUpSchools_Label", "Set up your schools. Fields marked (*) are required. Once all required fields are filled an Add button will appear. Click to add school. Repeat until you have added all your schools. Additional schools can be created and edited later.")
        End Get
    End Property

    Public ReadOnly Property SchoolName_Label As String
        Get
            ' The asterisk marks a required field, as the set-up instructions say; it is added
            ' outside the translation so it stays the same in every language.
            Return XperiosLanguage.GetLanguageString("SchoolName_Label", "School Name") & "*"
        End Get
    End Property

    ''' <summary>
    ''' The key and the fallback are identical, so without a stored translation the key text itself
    ''' is shown.
    ''' </summary>
    Public ReadOnly Property DFENumber_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DFENumber", "DFENumber") & "*"
        End Get
    End Property

    Public ReadOnly Property SchoolType_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SchoolType", "School Type") & "*"
        End Get
    End Property

    ''' <summary>
    ''' Declared As Object, although the getter always builds a String.
    ''' </summary>
    Public ReadOnly Property ContactEmail_Label As Object
        Get
            Return XperiosLanguage.GetLanguageString("ContactEmail_Label", "Contact Email") & "*"
        End Get
    End Property

    ''' <summary>
    ''' Outside RegisterSchools mode the field gets the † marker, meaning at least one field with
    ''' that marker must be filled; in RegisterSchools mode it gets *, meaning required. For
    ''' example, with DisplayMode set to RegisterSchools this reads as the address text followed by
    ''' *.
    ''' </summary>
    Public ReadOnly Property AddressLine1_Label As String
        Get
            ' Uses <> so every mode other than RegisterSchools falls to the † branch, including
            ' any mode added to the enum later.
            If DisplayMode <> DisplayModeEnum.RegisterSchools Then
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1") & "†"
            Else
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1") & "*"
            End If
        End Get
    End Property

    Public ReadOnly Property AddressLine2_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
        End Get
    End Property

    ''' <summary>
    ''' Town carries no marker outside RegisterSchools mode, and is marked required in that mode.
    ''' </summary>
    Public ReadOnly Property Town_Label As String
        Get
            If DisplayMode <> DisplayModeEnum.RegisterSchools Then
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            Else
                Return XperiosLanguage.GetLanguageString("Town", "Town") & "*"
            End If
        End Get
    End Property

    Public ReadOnly Property County_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("County", "County")
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the first address line: † in other modes, * in RegisterSchools.
    ''' </summary>
    Public ReadOnly Property PostCode_Label As String
        Get
            If DisplayMode <> DisplayModeEnum.RegisterSchools Then
                Return XperiosLanguage.GetLanguageString("PostCode", "PostCode") & "†"
            Else
                Return XperiosLanguage.GetLanguageString("PostCode", "PostCode") & "*"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule again: the landline takes part in the at-least-one group outside RegisterSchools
    ''' mode and is required inside it.
    ''' </summary>
    Public ReadOnly Property ContactLandline_Label As String
        Get
            If DisplayMode <> DisplayModeEnum.RegisterSchools Then
                Return XperiosLanguage.GetLanguageString("ContactLandline_Label", "Contact Landline") & "†"
            Else
                Return XperiosLanguage.GetLanguageString("ContactLandline_Label", "Contact Landline") & "*"
            End If
        End Get
    End Property

    Public ReadOnly Property AdddedSchools_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AdddedSchools_Label", "Added Schools") & ":"
        End Get
    End Property

    Public ReadOnly Property EnterTeachers_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("EnterTeachers_Label", "Please Enter Teachers")
        End Get
    End Property

    Public ReadOnly Property SetUpTeachers_Label As String
        Get
            ' This text defines the * and † markers appended by the labels above, so a change to
            ' either marker must be made in both places.
            Return XperiosLanguage.GetLanguageString("SetUpTeachers_Label", "Set up your Teacher. Fields marked (*) are required. Fields marked (†) indicate that at least one of these fields must be specified. Once all required fields are filled an Add button will appear. Click to add teacher. Repeat until you have added all your teachers. Additional teachers can be created and edited later.")
        End Get
    End Property

    Public ReadOnly Property Title_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Title", "Title")
        End Get
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            ' The key is spelled FistName_Label; it must match the stored translation exactly as
            ' written.
            Return XperiosLanguage.GetLanguageString("FistName_Label", "First Name") & "*"
        End Get
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name") & "*"
        End Get
    End Property

    Public ReadOnly Property ContactMobile_Label As String
        Get
            ' Always marked †, so the mobile number takes part in the at-least-one group whatever
            ' the mode.
            Return XperiosLanguage.GetLanguageString("ContactMobile_Label", "Contact Mobile") & "†"
        End Get
    End Property

    Public ReadOnly Property PayReference_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PayReference", "Pay Reference") & "*"
        End Get
    End Property

    ''' <summary>
    ''' The ‡ marker points to the note in ContractedDsc_Label, which prefixes the same symbol.
    ''' </summary>
    Public ReadOnly Property Contracted_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Contracted_Label", "Contracted") & "‡"
        End Get
    End Property

    Public ReadOnly Property StartedDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("StartedDate_Label", "Started Date")
        End Get
    End Property

    Public ReadOnly Property FinishedDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("FinishedDate_Label", "Finished Date")
        End Get
    End Property

    Public ReadOnly Property DBSCheckDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DBSCheckDate_Label", "DBS Check Date")
        End Get
    End Property

    Public ReadOnly Property DBSCheckReference_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DBSCheckReference_Label", "DBS Check Reference")
        End Get
    End Property

    Public ReadOnly Property ContractedDsc_Label As String
        Get
            ' The marker is prefixed outside the lookup so it always matches the symbol appended
            ' to Contracted_Label.
            Return "(‡) " & XperiosLanguage.GetLanguageString("ContractedDsc_Label", "Enter 'Yes' if this person is paid a salary or 'No' if this teacher claims for all their work. Note a teacher on a salary can still claim for additional work.")
        End Get
    End Property

    Public ReadOnly Property Add_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Add_Label", "Add")
        End Get
    End Property

    Public ReadOnly Property AddedTeachers_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AddedTeachers_Label", "Added Teachers") & ":"
        End Get
    End Property

    Public ReadOnly Property RegisterServiceTypes_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("RegisterServiceTypes_Label", "Register Service Types")
        End Get
    End Property

    Public ReadOnly Property ChooseServiceTypes_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ChooseServiceTypes_Label", "Choose which Service Types you provide by checking the box. These can be changed or edited later.")
        End Get
    End Property

    Public ReadOnly Property SchoolTuitionQuestion_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SchoolTuitionQuestion_Label", "Do you provide tuition in Schools?")
        End Get
    End Property

    Public ReadOnly Property CentreTuitionQuestion_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("CentreTuitionQuestion_Label", "Do you provide tuition in other venues which are not Schools?")
        End Get
    End Property

    Public ReadOnly Property IndirectTuition_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("IndirectTuition_Label", "Do you provide tuition on behalf of Schools/Centres?")
        End Get
    End Property

    Public ReadOnly Property GroupsQuestion_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("GroupsQuestion_Label", "Do you manage groups such as Choirs, Bands etc?")
        End Get
    End Property

    Public ReadOnly Property AuditionQuestion_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AuditionQuestion_Label", "Do you manage an Audition Process?")
        End Get
    End Property

    Public ReadOnly Property ExamQuestion_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ExamQuestion_Label", "Do you manage an Exam Sessions?")
        End Get
    End Property

    Public ReadOnly Property EventQuestion_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("EventQuestion_Label", "Do you manage Events?")
        End Get
    End Property

    Public ReadOnly Property HireResourcesQuestion_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("HireResourcesQuestion_Label", "Do you manage a stock of resources such as instruments?")
        End Get
    End Property

    Public ReadOnly Property AllTypesQuestion_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AllTypesQuestion_Label", "Do you provide all of the above?")
        End Get
    End Property

    Public ReadOnly Property CompleteRegistration_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("CompleteRegistration_Label", "Complete your Registration")
        End Get
    End Property

    Public ReadOnly Property CompleteRegistrationDsc_Label As String
        Get
            ' As in the language description, the product suffix is appended outside the lookup.
            Return XperiosLanguage.GetLanguageString("CompleteRegistrationDsc_Label", "We now have all the information required to set up and register your database.  Please click on the Create button below to start the process.  Once complete it will take you to the main console where you can start using Tortenix") & " Xperios"
        End Get
    End Property

    Public ReadOnly Property CreateDatabase_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("CreateDatabase_ToolTip", "Create and Register your database")
        End Get
    End Property

    Public ReadOnly Property Create_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Create_Label", "Create")
        End Get
    End Property

    Public ReadOnly Property NewDatabase_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("NewDatabase_Label", "New Database")
        End Get
    End Property

    Public ReadOnly Property Open_Label As String
        Get
            ' Reads the Open_ToolTip key, not Open_Label.
            Return XperiosLanguage.GetLanguageString("Open_ToolTip", "Open")
        End Get
    End Property

    Public ReadOnly Property Cancel_Label As String

        Get
            Return XperiosLanguage.GetLanguageString("Cancel_Label", "Cancel")
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Rebuilds the list from the supported languages on each read, using each language's native
    ''' name.
    ''' </summary>
    Public ReadOnly Property LanguageList As List(Of String)
        Get
            ' Clears and refills the same list instance, so a caller still holding the list from
            ' an earlier read sees its contents replaced.
            m_LanguageList.Clear()
            ' The supported languages come from a shared collection on XperiosViewModel, so the
            ' order here follows that collection.
            For Each oLang As Language In XperiosViewModel.ZendevioContactViewModelCollection.SupportedLanguageList
                m_LanguageList.Add(oLang.LanguageNativeName)
            Next
            Return m_LanguageList
        End Get
    End Property
    ''' <summary>
    ''' Backing list reused by LanguageList; it is created once by the initialiser, so the getter
    ''' never has to handle Nothing.
    ''' </summary>
    Public Property m_LanguageList As New List(Of String)()

    Private m_LanguageName As Language
    ''' <summary>
    ''' Holds the chosen Language object and raises notification only when it changes.
    ''' </summary>
    Public Property LanguageName As Language
        Get
            Return m_LanguageName
        End Get
        Set(value As Language)
            If ChangePropertyValue(Of Language)(m_LanguageName, value) Then Me.RaisePropertyChanged("LanguageName")
        End Set
    End Property

    ''' <summary>
    ''' ReadOnly, so it can be assigned only in a declaration or a constructor of this class.
    ''' </summary>
    Private ReadOnly LanguageID As Guid
    Private m_MenuBarButtonCommand As Object

    ''' <summary>
    ''' Protected because the class is MustInherit, so only derived classes can construct it; field
    ''' initialisers such as ThreadLock and the language list run before this body.
    ''' </summary>
    Protected Sub New()


    End Sub


End Class
