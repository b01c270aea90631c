' Backs a database manager window. It holds the list of database connections and the chosen
' connection, and it switches the data manager environment kept in ProxyHelper. It also sets the
' user's language and writes it into the contact model, and it supplies translated label text for
' the school and teacher registration screens. Most settable properties store a backing field
' through ChangePropertyValue and raise a change notification only when that call reports a
' change. Several properties keep no state of their own: they read or write ProxyHelper,
' Bootstrapper or the contact view model, so their values are shared beyond this instance. The
' first partial block holds sync state: an abort flag, counters, a lock object, a stopwatch, a
' blocking queue of SyncBean items and a cancellation token source.
Imports System.Collections.Concurrent
Imports System.Threading

Imports Tortenix.Xperios.Client.Design
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Culture
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.DataProxyLoader
Imports Tortenix.Xperios.Models
Partial Public Class DatabaseManagerViewModel
    Inherits BaseViewModel
    Implements IHelpPopup

#Region " Sync "
    Const DefaultTake As Integer = 10000
    Public Property GetTasksInProgress As Boolean = False

    Private m_AbortWorkerProcesses As Boolean = False        ' Set to True to cancel Sync

    Public Property AbortWorkerProcesses As Boolean
        Get
            Return m_AbortWorkerProcesses
        End Get
        Set(value As Boolean)
            ' AbortWorkerProcesses is raised only when ChangePropertyValue reports a change. A
            ' write that it treats as no change raises nothing.
            If ChangePropertyValue(Of Boolean)(m_AbortWorkerProcesses, value,
            "") Then
                RaisePropertyChanged("AbortWorkerProcesses")
            End If
        End Set
    End Property

    Public Property ValidateLocalSyncDatabase As Boolean = False
    Public Property FirstSyncOfThisSession As Boolean = False
    Public Property TasksAreRunning As Boolean

    Private Property TablesToSync As Integer
    Private Property SyncTableCnt As Integer
    Private Property ThreadCnt As Integer
    ''' <summary>
    ''' The auto-property initializer creates one lock object per view model instance. Every lock
    ''' taken on it within the same instance waits on that single object, and separate instances do
    ''' not block each other.
    ''' </summary>
    Private Property ThreadLock As New Object
    Private Property SyncSW As Stopwatch
    ''' <summary>
    ''' A BlockingCollection lets producer threads add SyncBean items while another thread takes
    ''' them, without extra locking around the queue itself.
    ''' </summary>
    Private Property SyncUpdateQueue As BlockingCollection(Of SyncBean)
    ''' <summary>
    ''' This is public, unlike the other sync members. Code outside this class that holds the view
    ''' model can request cancellation through the token source it exposes.
    ''' </summary>
    Public Property SyncCancellationTokenSource As CancellationTokenSource
    Private Property DisplayMessageAction As Action(Of String, String, String, Boolean)
#End Region

End Class
Partial Public Class DatabaseManagerViewModel


    Public ReadOnly Property WindowIcon As String
        Get
            ' The getter returns the same literal string on every read. It depends on no field,
            ' mode or language setting of this view model.
            Return "M16.6875,43.4995803833008L16.6875,71.0620803833008 24.9375,71.0620803833008 28.77392578125,70.8291702270508 32.126953125,70.1304397583008 34.99658203125,68.9658889770508 37.3828125,67.3355178833008 39.25927734375,65.2803421020508 40.599609375,62.8413772583008 41.40380859375,60.0186233520508 41.671875,56.8120803833008 41.42578125,53.6919631958008 40.6875,50.987865447998 39.45703125,48.699779510498 37.734375,46.827709197998 35.51953125,45.371654510498 32.8125,44.331615447998 29.61328125,43.7075881958008 25.921875,43.4995803833008 16.6875,43.4995803833008z M8.8125,36.3745803833008L27.28125,36.3745803833008 32.36865234375,36.7027053833008 36.849609375,37.6870803833008 40.72412109375,39.3277053833008 43.9921875,41.6245803833008 46.5864219665527,44.519115447998 48.4394493103027,47.952709197998 49.5512657165527,51.925365447998 49.921875,56.4370803833008 49.5102500915527,61.0015335083008 48.2753868103027,65.1323928833008 46.2172813415527,68.8296585083008 43.3359375,72.0933303833008 39.75439453125,74.7593460083008 35.595703125,76.6636428833008 30.85986328125,77.8062210083008 25.546875,78.1870803833008 16.6875,78.1870803833008 16.6875,103.593330383301 8.8125,103.593330383301 8.8125,36.3745803833008z"
        End Get
    End Property


    Public Property DisplayMode As DisplayModeEnum
        Get
            Return m_DisplayMode
        End Get
        Set(value As DisplayModeEnum)
            If ChangePropertyValue(Of DisplayModeEnum)(m_DisplayMode, value,
            "") Then
                RaisePropertyChanged("DisplayMode")
            End If
        End Set
    End Property
    Private m_DisplayMode As DisplayModeEnum

    Public ReadOnly Property AllowDatabaseRegister As Boolean
        Get
            ' This is hard-coded to True, so any binding that uses it to enable registration is
            ' always enabled.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The string literal is turned into a Date by Visual Basic's implicit conversion when the
    ''' instance is initialised. No shown code in this class changes the value afterwards.
    ''' </summary>
    Public Property LastSyncDateTime As Date = "01-Jan-2000"

    ''' <summary>
    ''' This starts as True, so a reader sees the cancelled state until some code sets it to False.
    ''' </summary>
    Public Property Cancelled As Boolean = True

    Public Property DatabaseConnections As List(Of DataConnection)
        Get
            Return m_DatabaseConnections
        End Get
        Set(value As List(Of DataConnection))
            If ChangePropertyValue(Of List(Of DataConnection))(m_DatabaseConnections, value,
            "") Then
                RaisePropertyChanged("DatabaseConnections")
            End If
        End Set
    End Property
    Private m_DatabaseConnections As List(Of DataConnection)

    Public ReadOnly Property AvailableDatabaseConnections As List(Of DataConnection)
        Get
            ' A new list is built and sorted on every read, so changes to the returned list never
            ' reach DatabaseConnections. For connection names "Beta" and "Alpha" it returns Alpha
            ' then Beta. If DatabaseConnections is still Nothing when this is read, the query
            ' throws.
            Return (From db In DatabaseConnections
            Order By db.ConnectionName).ToList
        End Get
    End Property

    Public Property FavoriteDatabaseConnections As List(Of DataConnection)
        Get
            Return m_FavoriteDatabaseConnections
        End Get
        Set(value As List(Of DataConnection))
            If ChangePropertyValue(Of List(Of DataConnection))(m_FavoriteDatabaseConnections, value,
            "") Then
                RaisePropertyChanged("FavoriteDatabaseConnections")
            End If
        End Set
    End Property
    Private m_FavoriteDatabaseConnections As List(Of DataConnection)

    Public ReadOnly Property AvailableFavoriteDatabaseConnections As IEnumerable(Of DataConnection)
        Get
            ' Unlike AvailableDatabaseConnections, this returns a deferred query, not a list. Each
            ' enumeration sorts the current contents of the favorites list again, so items added
            ' later appear in the next enumeration. A Nothing list makes the getter itself throw.
            Return From db In FavoriteDatabaseConnections
            Order By db.ConnectionName
        End Get
    End Property

    ''' <summary>
    ''' Connections which appear in the database connections
    ''' </summary>
    Public Property SelectedDataConnection As DataConnection
        Get
            Return m_SelectedDataConnection
        End Get
        Set(value As DataConnection)
            If ChangePropertyValue(Of DataConnection)(m_SelectedDataConnection, value,
            "") Then
                RaisePropertyChanged("SelectedDataConnection")
            End If
        End Set
    End Property
    Private m_SelectedDataConnection As DataConnection

    ''' <summary>
    ''' The SelectedDataConnection setter does not update this. It holds only what a caller last
    ''' assigned, and Nothing until then.
    ''' </summary>
    Public Property Previous_SelectedDataConnection As DataConnection = Nothing
    ''' <summary>
    ''' This is a plain auto-property, so assigning it raises no notification, unlike CancelAction
    ''' below.
    ''' </summary>
    Public Property CloseAction As Action

    Public Property CancelAction As Action
        Get
            Return m_CancelAction
        End Get
        Set(value As Action)
            If ChangePropertyValue(Of Action)(m_CancelAction, value,
            "") Then
                RaisePropertyChanged("CancelAction")
            End If
        End Set
    End Property
    Private m_CancelAction As Action

    Public Property EmulateUser As String
        Get
            Return m_EmulateUser
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_EmulateUser, value,
            "") Then
                RaisePropertyChanged("EmulateUser")
            End If
        End Set
    End Property
    Private m_EmulateUser As String

    Public ReadOnly Property EmulateUserVisible As Boolean
        Get
            ' The value is read live from the contact view model's administrator flag on every
            ' get. It has no backing field here, and this class raises no EmulateUserVisible
            ' notification when the flag changes.
            Return XperiosViewModel.ZendevioContactViewModel.ZendevioRole_Administrator
        End Get
    End Property

    ''' <summary>
    ''' LocalDirect is used for development process only
    ''' </summary>
    Public Property LocalDirect As Boolean
        Get
            Return ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.LocalDataMgr
        End Get
        Set(value As Boolean)
            ' The assigned value is ignored. Any write, True or False, selects the local data
            ' manager.
            ' Unlike Staging and Production, this setter does not change APIConnectorInstance,
            ' which keeps its current value.
            ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.LocalDataMgr
            RaisePropertyChanged("LocalDirect")
            RaisePropertyChanged("Production")
            RaisePropertyChanged("Staging")
        End Set
    End Property
    Public Property Staging As Boolean
        Get
            ' The three environment getters all compare the one shared DataMgrInstance value, so
            ' they cannot disagree with ProxyHelper.
            Return ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.StagingDataMgr
        End Get
        Set(value As Boolean)
            ' As with LocalDirect, the incoming value is ignored: writing False still selects
            ' staging. Here both DataMgrInstance and APIConnectorInstance are set to the staging
            ' instance. All three flags are then raised so that bindings to Production and
            ' LocalDirect re-read and drop their True state.
            ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.StagingDataMgr
            ProxyHelper.APIConnectorInstance = DataMgrInstanceEnum.StagingDataMgr
            RaisePropertyChanged("Staging")
            RaisePropertyChanged("Production")
            RaisePropertyChanged("LocalDirect")
        End Set
    End Property
    Public Property Production As Boolean
        Get
            Return ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.ProductionDataMgr
        End Get
        Set(value As Boolean)
            ' Any write selects production for both the data manager and the API connector,
            ' whatever value was passed. Raising all three names keeps radio-style bindings in
            ' step, because each getter derives from the same ProxyHelper value.
            ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.ProductionDataMgr
            ProxyHelper.APIConnectorInstance = DataMgrInstanceEnum.ProductionDataMgr
            RaisePropertyChanged("Production")
            RaisePropertyChanged("Staging")
            RaisePropertyChanged("LocalDirect")
        End Set
    End Property

    Public Property ShowIDs As Boolean
        Get
            ' The value lives in Bootstrapper, not in this view model. A change made directly on
            ' Bootstrapper shows on the next read but raises no ShowIDs notification through this
            ' property.
            Return Bootstrapper.InShowIDsMode
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(Bootstrapper.InShowIDsMode, value,
            "") Then
                RaisePropertyChanged("ShowIDs")
            End If
        End Set
    End Property

    Public Property m_LanguageList As New List(Of String)
    Public ReadOnly Property LanguageList As List(Of String)
        Get
            ' The list is cleared and refilled on every read, and the same instance is returned
            ' each time. A reference kept by a binding therefore changes under it when the getter
            ' runs again. The order follows ZendevioSupportedLanguageList.
            m_LanguageList.Clear()
            For Each item As Culture.Language In Culture.ZendevioSupportedLanguageList
                m_LanguageList.Add(item.LanguageNativeName)
            Next

            Return m_LanguageList
        End Get
    End Property


    Public Property LanguageName As Culture.Language
        Get
            Return m_LanguageName
        End Get
        Set(value As Culture.Language)
            If ChangePropertyValue(Of Culture.Language)(m_LanguageName, value,
            "") Then
                RaisePropertyChanged("LanguageName")
            End If
        End Set
    End Property
    Private m_LanguageName As Culture.Language
    Private LanguageID As Guid

    Public Property SelectedLanguage As String
        Get
            Return m_SelectedLanguage
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_SelectedLanguage, value,
            "") Then
                RaisePropertyChanged("SelectedLanguage")

                ' The display string is mapped back to a Language by matching LanguageNativeName.
                ' The value should therefore be one of the strings from LanguageList, because the
                ' Language2Code read below relies on a match being found.
                LanguageName = (From item As Culture.Language In Culture.ZendevioSupportedLanguageList
                        Where item.LanguageNativeName = SelectedLanguage).FirstOrDefault

                ' This is raised again even though the LanguageName setter may already have raised
                ' it. It fires whether or not that setter saw a change.
                RaisePropertyChanged("LanguageName")

                'Update data languageCode
                XperiosViewModel.ZendevioContactViewModel.ZendevioContactModel.LanguageCode = LanguageName.Language2Code
                XperiosViewModel.ZendevioContactViewModel.ZendevioContactModel.MarkAsModified()

            End If
        End Set
    End Property
    Private m_SelectedLanguage As String

    Public Property IncludeMouseClicks As Boolean
        Get
            Return m_IncludeMouseClicks
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_IncludeMouseClicks, value,
            "") Then
                RaisePropertyChanged("IncludeMouseClicks")

                ' The setting is copied into Bootstrapper only after a reported change. The getter
                ' reads the local field, which starts False, so the two values agree only after a
                ' changing write through this property.
                Bootstrapper.IncludeMouseClicks = IncludeMouseClicks
            End If
        End Set
    End Property
    Private m_IncludeMouseClicks As Boolean

    Public Property HelpPopupEnabled As Boolean Implements IHelpPopup.HelpPopupEnabled
        Get
            ' This always returns False, and the setter discards its value. The interface member
            ' exists, but the popup never turns on for this view model.
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property
    Private m_MenuBarButtonCommand As Object


    Private m_Register_ConfigurationViewModel As ConfigurationViewModel
    Private m_Register_ContactViewModel As ContactViewModel
    Private m_Register_ParameterPortalViewModel As ParameterPortalViewModel

    Private m_ProgressBarValue As Integer

    'XperiosDropDown Language
    'Default Language is English
    Public ReadOnly Property SelectLanguage_Label As String
        Get
            ' Each label passes a lookup key and English text to XperiosLanguage.GetLanguageString
            ' on every read, so a language switch is reflected the next time a binding reads the
            ' label.
            Return XperiosLanguage.GetLanguageString("SelectLanguage_Label", "Please select your language")
        End Get
    End Property
    Public ReadOnly Property SelectLanguageDsc_Label As String
        Get
            ' " Xperios" is appended after the lookup, so the product name stays outside the
            ' translated text and is the same in every language.
            Return XperiosLanguage.GetLanguageString("SelectLanguageDsc_Label", "Select the language you would like to use whilst running") & " Xperios"
        End Get
    End Property
    Public ReadOnly Property Language_Label As String
        Get
            ' The lookup key is LanguageDsc, not the property name. Renaming the property does not
            ' change which translation is found, but changing the key does.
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
            Return XperiosLanguage.GetLanguageString("OfflineDatabase_Label", "You are currently offline and so registering for a database is not possible.  Please exit Ensemble and try again later when you have an internet connection")
        End Get
    End Property

    Public ReadOnly Property Next_Label As String
        Get
            ' This label uses the key Next_ToolTip, so it shares its translation with whatever
            ' else looks up that key.
            Return XperiosLanguage.GetLanguageString("Next_ToolTip", "Next")
        End Get
    End Property

    Public ReadOnly Property Back_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Back_Label", "Back")
        End Get
    End Property
    'Parameter Portal
    Public ReadOnly Property ProgressBar_Label As String
        Get
            ' The colon is added after translation, so translated entries must not include one, or
            ' it would show twice.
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

    Private m_SchoolPostCodeAreas As String

    Private m_TeacherTemplateExported As String

    Private m_PupilTemplateExported As String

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

    Private m_Individual As Boolean

    Public ReadOnly Property SchoolName_Label As String
        Get
            ' Markers are appended outside the lookup. The SetUpSchools and SetUpTeachers texts
            ' describe "*" as a required field and "†" as one of a group where at least one must
            ' be filled.
            Return XperiosLanguage.GetLanguageString("SchoolName_Label", "School Name") & "*"
        End Get
    End Property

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
    Private m_SchoolType As String

    Public ReadOnly Property ContactEmail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ContactEmail_Label", "Contact Email") & "*"
        End Get
    End Property

    Public ReadOnly Property AddressLine1_Label As String
        Get
            ' The marker depends on the current DisplayMode at the moment the binding reads the
            ' label. In RegisterSchools mode the field is required; in any other mode it belongs
            ' to the at-least-one group.
            If DisplayMode = DisplayModeEnum.RegisterSchools Then
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1") & "*"
            Else
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1") & "†"
            End If
        End Get
    End Property

    Public ReadOnly Property AddressLine2_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
        End Get
    End Property

    Public ReadOnly Property Town_Label As String
        Get
            ' In modes other than RegisterSchools, Town gets no marker at all, unlike AddressLine1
            ' and PostCode, which switch to the "†" group.
            If DisplayMode = DisplayModeEnum.RegisterSchools Then
                Return XperiosLanguage.GetLanguageString("Town", "Town") & "*"
            Else
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            End If
        End Get
    End Property

    Public ReadOnly Property County_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("County", "County")
        End Get
    End Property

    Public ReadOnly Property PostCode_Label As String
        Get
            If DisplayMode = DisplayModeEnum.RegisterSchools Then
                Return XperiosLanguage.GetLanguageString("PostCode", "PostCode") & "*"
            Else
                Return XperiosLanguage.GetLanguageString("PostCode", "PostCode") & "†"
            End If
        End Get
    End Property

    Public ReadOnly Property ContactLandline_Label As String
        Get
            If DisplayMode = DisplayModeEnum.RegisterSchools Then
                ' In RegisterSchools mode the landline is required. Elsewhere it joins the "†"
                ' group alongside ContactMobile, which always carries "†".
                Return XperiosLanguage.GetLanguageString("ContactLandline_Label", "Contact Landline") & "*"
            Else
                Return XperiosLanguage.GetLanguageString("ContactLandline_Label", "Contact Landline") & "†"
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
            ' The lookup key is spelled FistName_Label. A translation entry must use that exact
            ' key to be found.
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
            Return XperiosLanguage.GetLanguageString("ContactMobile_Label", "Contact Mobile") & "†"
        End Get
    End Property

    Public ReadOnly Property PayReference_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PayReference", "Pay Reference") & "*"
        End Get
    End Property

    Public ReadOnly Property Contracted_Label As String
        Get
            ' The "‡" suffix is appended outside translation, as the other markers are. No label
            ' text in this class explains it.
            Return XperiosLanguage.GetLanguageString("Contracted_Label", "Contracted") & "‡"
        End Get
    End Property
    Private m_TeacherContracted As String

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


#Region " School Models and Collections "
    Private m_AddedSchoolsText As String

#End Region

#Region " Teacher Models and Collections "
    Private m_AddedTeachersText As String
#End Region

#Region " Service Types "
    Private m_CentreDirectST As Boolean

    Private m_SchoolDirectST As Boolean

    Private m_GroupMembershipST As Boolean

    Private m_StudyST As Boolean

    Private m_HireResourceST As Boolean

    Private m_EventST As Boolean

    Private m_AuditionST As Boolean

    Private m_ExamSessionST As Boolean

    Private m_PupilTuitionST As Boolean

    Private m_IndirectTuitionST As Boolean

    Private m_AllTypes As Boolean
#End Region

    Private m_SelectedUserAccount As UserAccountViewModel

End Class
