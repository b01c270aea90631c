' Drives the application's main console: which content the right-hand area shows (DisplayMode),
' the hamburger menu and its cached flyouts, the PIN entry screens, notifications, the rotating
' welcome image, and the width-dependent layout flags the view binds to. After sign-in,
' InitialiseConsoleViewModel leads to DatabaseConnected and then
' RunPostLocalDatabaseOpenFunctions. That last step loads the menu, creates SubMenuItems and
' CollectionDisplayContainerViewModel, and starts the task workers, so most menu commands depend
' on it having run. Every button press arrives through MenuBarButtonCommand with a key string. The
' handler either opens a flyout or builds a view model and view by name and places them as the
' single display panel. DisplayMode and property notifications are also changed from a background
' idle-check thread and from thread-pool tasks, and most visibility properties are computed on
' read, so setters raise their names explicitly whenever an input changes.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy

Public Class ConsoleViewModel
    Inherits BaseViewModel
    Implements IConsoleViewModel
    Implements IHelpPopup

    ''' <summary>
    ''' The assembly this class runs in, captured in the constructor. Embedded resources (product
    ''' image, default welcome image, Menu.xml) are read from it by name, and the Display methods
    ''' resolve view model types from it by name. Those lookups therefore only find types and
    ''' resources compiled into this same assembly.
    ''' </summary>
    Private Assembly As System.Reflection.Assembly
    ''' <summary>
    ''' Holds the idle-check thread that runs CheckForInput; it is created only when
    ''' Bootstrapper.RunBackgroundThreads is set, and stays Nothing otherwise.
    ''' </summary>
    Private CheckForInputThread As Thread
    ''' <summary>
    ''' When GetNextWelcomeImage last served an image. DateTime.MinValue forces a fresh random pick
    ''' on the next read. DisplayMode stores that value whenever Home is chosen, and CheckForInput
    ''' compares this time against a two-minute window.
    ''' </summary>
    Private LastHomeDisplay As DateTime
    ''' <summary>
    ''' Index into WelcomeImageList of the image being shown, -1 until the first random pick. The
    ''' list is only ever added to, so an index picked earlier stays in range.
    ''' </summary>
    Private CurrentWelcomeImage As Integer = -1
    ''' <summary>
    ''' File names (not full paths) of the welcome images found on disk, plus any downloaded since.
    ''' It stays Nothing until the first GetNextWelcomeImage call; after that the list object is
    ''' also the lock shared with the download callbacks.
    ''' </summary>
    Private WelcomeImageList As List(Of String)

    Private m_ConfirmPin_IsFocused As Boolean
    ''' <summary>
    ''' Gets or sets the Confirm Pin Is Focused
    ''' </summary>
    Public Property ConfirmPin_IsFocused As Boolean
        Get
            Return m_ConfirmPin_IsFocused
        End Get
        Set(value As Boolean)
            ' As with every setter here, notification is raised only when ChangePropertyValue
            ' returns True, so writing the same value again produces no PropertyChanged.
            If ChangePropertyValue(Of Boolean)(m_ConfirmPin_IsFocused, value) Then
                RaisePropertyChanged("ConfirmPin_IsFocused")
            End If
        End Set
    End Property

    Private m_PIN_Mismatch As Boolean
    ''' <summary>
    ''' Gets or sets the PIN Mismatch
    ''' </summary>
    Public Property PIN_Mismatch As Boolean
        Get
            Return m_PIN_Mismatch
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_PIN_Mismatch, value) Then
                RaisePropertyChanged("PIN_Mismatch")
            End If
        End Set
    End Property

    Private m_PinConfirmVisible As Boolean
    ''' <summary>
    ''' Gets or sets the Pin Confirm Visible
    ''' </summary>
    Public Property PinConfirmVisible As Boolean
        Get
            Return m_PinConfirmVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_PinConfirmVisible, value) Then
                RaisePropertyChanged("PinConfirmVisible")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The eight PIN_ boxes hold one character each. The 'a' row is the PIN itself; the 'b' row is
    ''' the confirmation row, compared box by box with the 'a' row in ClearPinFocus while a PIN is
    ''' being set. Each setter moves focus to the next box, giving type-and-advance entry.
    ''' </summary>
    Private m_PIN_1a As String
    ''' <summary>
    ''' Gets or sets the PIN
    ''' </summary>
    Public Property PIN_1a As String
        Get
            Return m_PIN_1a
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_PIN_1a, value) Then
                RaisePropertyChanged("PIN_1a")
                ' Only a non-empty value moves focus on, so when ClearPin empties the first box,
                ' focus is not pushed to the second box from here.
                If value <> "" Then
                    ' ClearPinFocus must run before the next box's flag is set. It resets all nine
                    ' focus flags and recomputes PinConfirmVisible and PIN_Mismatch, so calling it
                    ' afterwards would cancel the focus just given.
                    ClearPinFocus()
                    PIN_2a_IsFocused = True
                End If
            End If
        End Set
    End Property


    Private m_PIN_1a_IsFocused As Boolean
    ''' <summary>
    ''' Gets or sets the PIN Is Focused
    ''' </summary>
    Public Property PIN_1a_IsFocused As Boolean
        Get
            Return m_PIN_1a_IsFocused
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_PIN_1a_IsFocused, value) Then
                RaisePropertyChanged("PIN_1a_IsFocused")
            End If
        End Set
    End Property

    Private m_PIN_2a As String
    ''' <summary>
    ''' Gets or sets the PIN
    ''' </summary>
    Public Property PIN_2a As String
        Get
            Return m_PIN_2a
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_PIN_2a, value) Then
                RaisePropertyChanged("PIN_2a")
                ' Unlike the first box, this setter moves focus to the next box even when the new
                ' value is empty.
                ClearPinFocus()
                PIN_3a_IsFocused = True
            End If
        End Set
    End Property


    Private m_PIN_2a_IsFocused As Boolean
    ''' <summary>
    ''' Gets or sets the PIN Is Focused
    ''' </summary>
    Public Property PIN_2a_IsFocused As Boolean
        Get
            Return m_PIN_2a_IsFocused
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_PIN_2a_IsFocused, value) Then
                RaisePropertyChanged("PIN_2a_IsFocused")
            End If
        End Set
    End Property

    Private m_PIN_3a As String
    ''' <summary>
    ''' Gets or sets the PIN
    ''' </summary>
    Public Property PIN_3a As String
        Get
            Return m_PIN_3a
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_PIN_3a, value) Then
                RaisePropertyChanged("PIN_3a")
                ClearPinFocus()
                PIN_4a_IsFocused = True
            End If
        End Set
    End Property

    Private m_PIN_3a_IsFocused As Boolean
    ''' <summary>
    ''' Gets or sets the PIN Is Focused
    ''' </summary>
    Public Property PIN_3a_IsFocused As Boolean
        Get
            Return m_PIN_3a_IsFocused
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_PIN_3a_IsFocused, value) Then
                RaisePropertyChanged("PIN_3a_IsFocused")
            End If
        End Set
    End Property

    Private m_PIN_4a As String
    ''' <summary>
    ''' Gets or sets the PIN
    ''' </summary>
    Public Property PIN_4a As String
        Get
            Return m_PIN_4a
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_PIN_4a, value) Then
                RaisePropertyChanged("PIN_4a")
                ClearPinFocus()
                ' Focus moves on to the confirmation row only while a PIN is being set. In
                ' RequestPinDisplay only the 'a' row is used, so focus is left cleared; the
                ' ClearPinFocus call above has already shown the confirm button once all four
                ' boxes hold a value.
                If DisplayMode = DisplayModeEnum.SetPinDisplay Then
                    PIN_1b_IsFocused = True
                End If
            End If
        End Set
    End Property


    Private m_PIN_4a_IsFocused As Boolean
    ''' <summary>
    ''' Gets or sets the PIN Is Focused
    ''' </summary>
    Public Property PIN_4a_IsFocused As Boolean
        Get
            Return m_PIN_4a_IsFocused
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_PIN_4a_IsFocused, value) Then
                RaisePropertyChanged("PIN_4a_IsFocused")
            End If
        End Set
    End Property

    Private m_PIN_1b As String
    ''' <summary>
    ''' Gets or sets the PIN
    ''' </summary>
    Public Property PIN_1b As String
        Get
            Return m_PIN_1b
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_PIN_1b, value) Then
                RaisePropertyChanged("PIN_1b")
                ClearPinFocus()
                PIN_2b_IsFocused = True

            End If
        End Set
    End Property


    Private m_PIN_1b_IsFocused As Boolean
    ''' <summary>
    ''' Gets or sets the PIN Is Focused
    ''' </summary>
    Public Property PIN_1b_IsFocused As Boolean
        Get
            Return m_PIN_1b_IsFocused
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_PIN_1b_IsFocused, value) Then
                RaisePropertyChanged("PIN_1b_IsFocused")
            End If
        End Set
    End Property

    Private m_PIN_2b As String
    ''' <summary>
    ''' Gets or sets the PIN
    ''' </summary>
    Public Property PIN_2b As String
        Get
            Return m_PIN_2b
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_PIN_2b, value) Then
                RaisePropertyChanged("PIN_2b")
                ClearPinFocus()
                PIN_3b_IsFocused = True
            End If
        End Set
    End Property


    Private m_PIN_2b_IsFocused As Boolean
    ''' <summary>
    ''' Gets or sets the PIN Is Focused
    ''' </summary>
    Public Property PIN_2b_IsFocused As Boolean
        Get
            Return m_PIN_2b_IsFocused
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_PIN_2b_IsFocused, value) Then
                RaisePropertyChanged("PIN_2b_IsFocused")
            End If
        End Set
    End Property

    Private m_PIN_3b As String
    ''' <summary>
    ''' Gets or sets the PIN
    ''' </summary>
    Public Property PIN_3b As String
        Get
            Return m_PIN_3b
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_PIN_3b, value) Then
                RaisePropertyChanged("PIN_3b")
                ClearPinFocus()
                PIN_4b_IsFocused = True
            End If
        End Set
    End Property

    Private m_PIN_3b_IsFocused As Boolean
    ''' <summary>
    ''' Gets or sets the PIN Is Focused
    ''' </summary>
    Public Property PIN_3b_IsFocused As Boolean
        Get
            Return m_PIN_3b_IsFocused
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_PIN_3b_IsFocused, value) Then
                RaisePropertyChanged("PIN_3b_IsFocused")
            End If
        End Set
    End Property

    Private m_PIN_4b As String
    ''' <summary>
    ''' Gets or sets the PIN
    ''' </summary>
    Public Property PIN_4b As String
        Get
            Return m_PIN_4b
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_PIN_4b, value) Then
                RaisePropertyChanged("PIN_4b")
                ' The last confirmation box has no next box. ClearPinFocus still runs so the match
                ' and mismatch flags are recomputed with the final digit in place.
                ClearPinFocus()
            End If
        End Set
    End Property


    Private m_PIN_4b_IsFocused As Boolean
    ''' <summary>
    ''' Gets or sets the PIN Is Focused
    ''' </summary>
    Public Property PIN_4b_IsFocused As Boolean
        Get
            Return m_PIN_4b_IsFocused
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_PIN_4b_IsFocused, value) Then
                RaisePropertyChanged("PIN_4b_IsFocused")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the OK to close flag
    ''' </summary>
    Public Property OKToCloseSoftware As Boolean

    Private m_LoggedIn As Boolean = False
    ''' <summary>
    ''' Gets or sets the Logged In Flag
    ''' </summary>
    Public Property LoggedIn As Boolean
        Get
            Return m_LoggedIn
        End Get
        Set(value As Boolean)
            ' LogInOutLabel, UserName, UserNameAbbrv, SwitchDatabaseVisible and
            ' LogInOutLabelVisible are all computed on read. Each is announced here so bound views
            ' re-read them after the sign-in state changes.
            If ChangePropertyValue(Of Boolean)(m_LoggedIn, value) Then
                RaisePropertyChanged("LoggedIn")
                RaisePropertyChanged("LogInOutLabel")
                RaisePropertyChanged("UserName")
                RaisePropertyChanged("UserNameAbbrv")
                RaisePropertyChanged("SwitchDatabaseVisible")
                RaisePropertyChanged("LogInOutLabelVisible")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets the Log In / Out Text
    ''' </summary>
    Public ReadOnly Property LogInOutLabel As String
        Get
            If LoggedIn Then
                Return "Log Out"
            Else
                Return "Log In"
            End If
        End Get
    End Property

    Private m_DatabaseIsOpen As Boolean
    ''' <summary>
    ''' Gets or sets the Database Is Open Flag
    ''' </summary>
    Public Property DatabaseIsOpen As Boolean
        Get
            Return m_DatabaseIsOpen
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_DatabaseIsOpen, value) Then
                ' SwitchDatabaseLabel depends on this flag. ResetDataCacheVisible also reads it
                ' but is re-announced by BroadcastRefreshToolbar instead.
                RaisePropertyChanged("DatabaseIsOpen")
                RaisePropertyChanged("SwitchDatabaseLabel")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets the Database Manager Viewmodel
    ''' </summary>
    Public ReadOnly Property DatabaseManagerViewModel As DatabaseManagerViewModel
        Get
            ' Delegates to the shared EnsembleViewModel. This is the same instance whose
            ' CancelAction the constructor sets and whose CloseDatabase, SignIn and SignOut the
            ' popup commands call.
            Return EnsembleViewModel.DatabaseManagerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Collection Display Container
    ''' </summary>
    Public Property CollectionDisplayContainerViewModel As CollectionDisplayContainerViewModel Implements IConsoleViewModel.CollectionDisplayContainerViewModel

    Private m_PopupMenuOpen As Boolean
    ''' <summary>
    ''' Gets or sets the Popup menu open flag
    ''' </summary>
    Public Property PopupMenuOpen As Boolean
        Get
            Return m_PopupMenuOpen
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_PopupMenuOpen, value) Then
                RaisePropertyChanged("PopupMenuOpen")
            End If
        End Set
    End Property

    Private m_ConnectionState As String
    ''' <summary>
    ''' A toolbar fragment such as "Online | " or "Offline | ", written by BroadcastRefreshToolbar
    ''' and SetConnectionDisplayState.
    ''' </summary>
    Public Property ConnectionState As String
        Get
            Return m_ConnectionState
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_ConnectionState, value) Then
                RaisePropertyChanged("ConnectionState")
            End If
        End Set
    End Property

    Public ReadOnly Property CultureName As String
        Get
            ' Returns an empty name until a configuration has been loaded, rather than failing on
            ' a missing CurrentConfiguration.
            If EnsembleViewModel.CurrentConfiguration Is Nothing Then
                Return ""
            End If
            Return EnsembleViewModel.CurrentConfiguration.CultureCode
        End Get
    End Property

    Public ReadOnly Property DisplayLanguage As String
        Get
            ' Both the contact collection and its current contact must exist before the formatted
            ' language code is read; otherwise an empty string is returned.
            If EnsembleViewModel.ZendevioContactViewModelCollection Is Nothing OrElse EnsembleViewModel.ZendevioContactViewModelCollection.CurrentListViewModel Is Nothing Then
                Return ""
            End If
            Return EnsembleViewModel.ZendevioContactViewModelCollection.CurrentListViewModel.LanguageCode_Formatted
        End Get
    End Property

    Public Property WorkOffline As Boolean
        Get
            ' The value lives in BaseProxy, not in this class, so a change made to
            ' BaseProxy.WorkOffline elsewhere shows up here on the next read.
            Return BaseProxy.WorkOffline
        End Get
        Set(value As Boolean)
            ' On a real change the flag is written to BaseProxy and SetConnectionDisplayState
            ' re-evaluates the connection. That method raises WorkOffline itself, so this setter
            ' raises no notification.
            If ChangePropertyValue(Of Boolean)(BaseProxy.WorkOffline, value) Then
                BaseProxy.WorkOffline = value
                SetConnectionDisplayState()
            End If
        End Set
    End Property

    Public ReadOnly Property InTestModeWarningMessageVisible As Boolean
        Get
            If EnsembleViewModel.CurrentConfiguration Is Nothing Then
                Return False
            Else
                ' The warning needs a business name containing "(Test)" (a case-sensitive match)
                ' and a window at least 800 wide. For example, a name of "Music School (Test)"
                ' shows it at width 1024 but not at 640. SizeChanged and DatabaseConnected
                ' re-announce this property.
                If EnsembleViewModel.CurrentConfiguration.BusinessName.IndexOf("(Test)") >= 0 Then
                    If ActualWidth >= 800 Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            End If

        End Get
    End Property

    Public Property ShowArchive As Boolean
        Get
            ' Stored in EnsembleViewModel.IncludeArchive, so the archive setting is shared rather
            ' than held by the console.
            Return EnsembleViewModel.IncludeArchive
        End Get
        Set(value As Boolean)
            ' On a change, the current lookup list, if one is loaded, is reloaded so its rows
            ' reflect the new archive setting at once. No PropertyChanged is raised here.
            If EnsembleViewModel.IncludeArchive <> value Then
                EnsembleViewModel.IncludeArchive = value
                If Me.CollectionDisplayContainerViewModel IsNot Nothing AndAlso Me.CollectionDisplayContainerViewModel.LKViewModelCollection IsNot Nothing Then
                    Me.CollectionDisplayContainerViewModel.LKViewModelCollection.RefreshLookupList()
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each value selects what the right-hand area shows. DisplayDataContainerVisible,
    ''' DisplayHomeVisible and DisplayHomeAnimate are derived from it, and CheckForInput, the PIN
    ''' handling and the Display methods switch between these values.
    ''' </summary>
    Public Enum DisplayModeEnum
        StartUp
        Home
        RecordCardDataDisplay
        SelectDatabase
        TaskDisplay
        SingleCardDataDisplay
        UtilityDisplay
        DashboardDisplay
        ReportDisplay
        SetPinDisplay
        RequestPinDisplay
        RegisterDatabase
        ListDisplay
        AccountSettings
    End Enum

    ''' <summary>
    ''' Starts at Home, so the home area is visible before any initialisation runs.
    ''' </summary>
    Private m_DisplayMode As DisplayModeEnum = DisplayModeEnum.Home
    ''' <summary>
    ''' Gets or sets the display mode for the container view on the right hand side of the menu
    ''' </summary>
    Public Property DisplayMode As DisplayModeEnum
        Get
            Return m_DisplayMode
        End Get
        Set(value As DisplayModeEnum)
            If ChangePropertyValue(Of DisplayModeEnum)(m_DisplayMode, value) Then
                ' On every real mode change, the three derived visibility properties are announced
                ' and the news and information panels are closed.
                RaisePropertyChanged("DisplayMode")
                RaisePropertyChanged("DisplayDataContainerVisible")
                RaisePropertyChanged("DisplayHomeVisible")
                RaisePropertyChanged("DisplayHomeAnimate")
                ShowNewsPanel = False
                ShowInformationPanel = False
            End If
            ' This check and the next sit outside the change test. Choosing Home while already on
            ' Home still resets LastHomeDisplay and announces ProductWelcomeImageStream, so the
            ' next read picks a new random welcome image.
            If value = DisplayModeEnum.Home Then
                LastHomeDisplay = System.DateTime.MinValue
                RaisePropertyChanged("ProductWelcomeImageStream")
            End If
            ' Entering SetPinDisplay, even again, puts focus on the first PIN box.
            ' RequestPinDisplay gets no such focus here, so InitialiseConsoleViewModel sets it
            ' itself.
            If value = DisplayModeEnum.SetPinDisplay Then
                ClearPinFocus()
                PIN_1a_IsFocused = True
            End If

        End Set
    End Property

    ''' <summary>
    ''' Gets the User Name
    ''' </summary>
    Public ReadOnly Property UserName As String
        Get
            Try
                ' When the contact collection exists, its current contact is used instead of
                ' EnsembleViewModel.CurrentUser. Any exception while reading either source, such
                ' as a missing current contact, yields an empty name.
                If ZendevioContactViewModelCollection Is Nothing Then
                    If EnsembleViewModel.CurrentUser Is Nothing Then
                        Return "(Not Logged in)"
                    Else
                        Return EnsembleViewModel.CurrentUser.ContactModel.FirstName & " " & EnsembleViewModel.CurrentUser.ContactModel.LastName
                    End If
                Else
                    Return ZendevioContactViewModelCollection.CurrentListViewModel.GivenName & " " & ZendevioContactViewModelCollection.CurrentListViewModel.Surname
                End If
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Gets the initials of the User Name
    ''' </summary>
    Public ReadOnly Property UserNameAbbrv As String
        Get
            ' Design mode returns fixed sample initials so the designer has something to draw.
            If Bootstrapper.isDesignMode Then
                Return "AB"
            End If
            If ZendevioContactViewModelCollection Is Nothing Then
                If EnsembleViewModel.CurrentUser Is Nothing Then
                    Return ""
                Else
                    ' Initials are the upper-cased first letters of the first and last names.
                    ' "anna" and "berg" give "AB"; an empty first name with "berg" gives "B";
                    ' "anna" with an empty last name gives "A".
                    If EnsembleViewModel.CurrentUser.ContactModel.FirstName = "" Then
                        Return EnsembleViewModel.CurrentUser.ContactModel.LastName.ToUpper.Substring(0, 1)
                    Else
                        Return EnsembleViewModel.CurrentUser.ContactModel.FirstName.ToUpper.Substring(0, 1) &
                                If(EnsembleViewModel.CurrentUser.ContactModel.LastName = "", "", EnsembleViewModel.CurrentUser.ContactModel.LastName.ToUpper.Substring(0, 1))
                    End If
                End If
            Else
                ' The contact-collection branch applies the same rule to GivenName and Surname,
                ' and returns an empty string when both are empty.
                If ZendevioContactViewModelCollection.CurrentListViewModel.GivenName = "" And
                        ZendevioContactViewModelCollection.CurrentListViewModel.Surname = "" Then
                    Return ""
                ElseIf ZendevioContactViewModelCollection.CurrentListViewModel.GivenName = "" Then
                    Return ZendevioContactViewModelCollection.CurrentListViewModel.Surname.ToUpper.Substring(0, 1)
                Else
                    Return ZendevioContactViewModelCollection.CurrentListViewModel.GivenName.ToUpper.Substring(0, 1) &
                            If(ZendevioContactViewModelCollection.CurrentListViewModel.Surname = "", "", ZendevioContactViewModelCollection.CurrentListViewModel.Surname.ToUpper.Substring(0, 1))
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the email of the signed in user
    ''' </summary>
    Public ReadOnly Property UserEmail As String
        Get
            ' Same source order as UserName: the current contact's EmailSignIn when the contact
            ' collection exists, otherwise CurrentUser's WorkEmail, otherwise empty.
            If ZendevioContactViewModelCollection Is Nothing Then
                If EnsembleViewModel.CurrentUser Is Nothing Then
                    Return ""
                Else
                    Return EnsembleViewModel.CurrentUser.ContactModel.WorkEmail
                End If
            Else
                Return ZendevioContactViewModelCollection.CurrentListViewModel.EmailSignIn
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the User Image
    ''' </summary>
    Public ReadOnly Property UserImage As String
        Get
            Return "Tortenix.Framework.Dashboard.Avatar.jpg"
        End Get
    End Property

    ''' <summary>
    ''' Gets the Product Version 
    ''' </summary>
    Public ReadOnly Property ProductVersion As String
        Get
            ' Read from the executing assembly's version number each time the property is read.
            Return "Version : " & System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
        End Get
    End Property

    ''' <summary>
    ''' Gets a Stream that represents the next welcome image
    ''' </summary>
    Public ReadOnly Property ProductWelcomeImageStream As Stream
        Get
            ' Each read calls GetNextWelcomeImage, which opens a new stream and updates
            ' LastHomeDisplay. Raising this property name is how the view is told to fetch a
            ' different image.
            Return GetNextWelcomeImage()
        End Get
    End Property

    ''' <summary>
    ''' Gets the Product Image Stream
    ''' </summary>
    Public ReadOnly Property ProductImageStream As Stream
        Get
            ' The resource name is the assembly name followed by ".ProductImage.png";
            ' GetManifestResourceStream returns Nothing when no resource has that name.
            Return Assembly.GetManifestResourceStream(Assembly.GetName.Name & ".ProductImage.png")
        End Get
    End Property

    Public ReadOnly Property ProductSlogan As String
        Get
            Return "Music & Performing Arts Tuition Software"
        End Get
    End Property


    Private m_ProgressMessage As String = "Database Sync - Please Wait"
    Public Property ProgressMessage As String
        Get
            Return m_ProgressMessage
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_ProgressMessage, value) Then
                RaisePropertyChanged("ProgressMessage")
            End If
        End Set
    End Property

    Private m_InformationMessage As String = "Please wait while we synchronise your data with your local cache...."
    Public Property InformationMessage As String
        Get
            Return m_InformationMessage
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_InformationMessage, value) Then
                RaisePropertyChanged("InformationMessage")
            End If
        End Set
    End Property

    Private m_FluidProgressBarVisible As Boolean = False
    ''' <summary>
    ''' Gets or Sets the Fluid Progress Bar Visibility
    ''' </summary>
    Public Property FluidProgressBarVisible As Boolean
        Get
            Return m_FluidProgressBarVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_FluidProgressBarVisible, value) Then
                RaisePropertyChanged("FluidProgressBarVisible")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set only by the "ShowNotifications" command and by NotificationCommandExecute.
    ''' SetNoOfNotificationsToShow reads it to decide how many rows to show.
    ''' </summary>
    Private Property ShowNotifications As Boolean = False
    ''' <summary>
    ''' Every notification added this session. NotificationStatus is "N" for new ones and becomes
    ''' "C" when cleared; nothing is ever removed from the collection.
    ''' </summary>
    Public Property ListNotifications As New ObservableCollection(Of NotificationViewModel)

    Public ReadOnly Property ListNotificationsUnchecked As IEnumerable(Of NotificationViewModel)
        Get
            If ListNotifications IsNot Nothing Then
                ' A deferred query, so each enumeration or Count call re-filters the current list.
                ' Callers therefore see newly added or cleared notifications without the property
                ' being rebuilt.
                Return ListNotifications.Where(Function(x) x.NotificationStatus = "N")
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private m_ShowNotificationScrollBar As Boolean
    Public Property ShowNotificationScrollBar As Boolean
        Get
            Return m_ShowNotificationScrollBar
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_ShowNotificationScrollBar, value) Then
                RaisePropertyChanged("ShowNotificationScrollBar")
            End If
        End Set
    End Property

    Private m_NoOfNotificationsToShow As Integer
    Public Property NoOfNotificationsToShow As Integer
        Get
            Return m_NoOfNotificationsToShow
        End Get
        Set(value As Integer)
            If ChangePropertyValue(Of Integer)(m_NoOfNotificationsToShow, value) Then
                RaisePropertyChanged("NoOfNotificationsToShow")
                RaisePropertyChanged("ShowNotificationScrollBar")
            End If
        End Set
    End Property

    Public ReadOnly Property ShowIconNotifications As Boolean
        Get
            ' True while at least one notification is still new. AddNotification and
            ' NotificationCommandExecute announce this after changing the list.
            If ListNotificationsUnchecked.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property ConnectionMode As String
        Get
            Dim StringResult As String = ""

            ' Pieces are appended in a fixed order. In test mode with support mode and a local
            ' data manager, the result is "Mode : Test | Support : Yes | Data Manager : Local |".
            ' The data manager part appears only in support mode, and with neither mode the result
            ' is an empty string.
            If Bootstrapper.inTestMode Then
                StringResult = "Mode : Test | "
            End If

            If Bootstrapper.inSupportMode Then
                StringResult = StringResult & "Support : Yes | "

                Select Case ProxyHelper.DataMgrInstance
                    Case Tortenix.Xperios.Core.DataEnums.DataMgrInstanceEnum.Local
                        StringResult = StringResult & "Data Manager : Local |"
                    Case Tortenix.Xperios.Core.DataEnums.DataMgrInstanceEnum.Production
                        StringResult = StringResult & "Data Manager : Production |"
                    Case Tortenix.Xperios.Core.DataEnums.DataMgrInstanceEnum.Staging
                        StringResult = StringResult & "Data Manager : Staging |"
                End Select

            End If


            Return StringResult
        End Get
    End Property

    Public ReadOnly Property ConnectionID As String
        Get
            ' Empty until a configuration is loaded, even though the number itself comes from
            ' ProxyHelper. For customer number 42 the text is "Connection ID : 42 | ".
            If EnsembleViewModel.CurrentConfiguration Is Nothing Then
                Return ""
            End If
            Return "Connection ID : " & ProxyHelper.CustomerNo.ToString & " | "
        End Get
    End Property

    Public ReadOnly Property CustomerName As String
        Get
            If EnsembleViewModel.CurrentConfiguration Is Nothing Then
                Return ""
            End If
            ' Followed by " | ", like the other toolbar fragments; empty until a configuration is
            ' loaded.
            Return EnsembleViewModel.CurrentConfiguration.BusinessName & " | "
        End Get
    End Property

    Public ReadOnly Property DatabaseName As String
        Get
            Return ProxyHelper.DatabaseName
        End Get
    End Property

    Private m_CurrentProcess As String
    Public Property CurrentProcess As String
        Get
            Return m_CurrentProcess
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_CurrentProcess, value) Then
                RaisePropertyChanged("CurrentProcess")
            End If
        End Set
    End Property

    Private m_ActivityDataSize As Double
    Public Property ActivityDataSize As Double
        Get
            Return m_ActivityDataSize
        End Get
        Set(value As Double)
            If ChangePropertyValue(Of Double)(m_ActivityDataSize, value) Then
                ' ActivityDataSizeText is derived from this value, so it is announced together
                ' with it.
                RaisePropertyChanged("ActivityDataSize")
                RaisePropertyChanged("ActivityDataSizeText")
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityDataSizeText As String
        Get
            ' The date and time are taken at the moment of reading, so the text changes only when
            ' the property is announced. A size of 1.5 reads as "1.5 of 2 GB " followed by the
            ' current date and time in the thread's culture.
            Return ActivityDataSize & " of 2 GB " & DateTime.Now.ToString
        End Get
    End Property

    ''' <summary>
    ''' Gets Whether the Data Container is visible
    ''' </summary>
    Public ReadOnly Property DisplayDataContainerVisible As Boolean
        Get
            ' Visible for every mode except Home. In StartUp, both this and DisplayHomeVisible are
            ' true.
            Select Case DisplayMode
                Case DisplayModeEnum.Home
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the Home area is visible
    ''' </summary>
    Public ReadOnly Property DisplayHomeVisible As Boolean
        Get
            Select Case DisplayMode
                Case DisplayModeEnum.StartUp, DisplayModeEnum.Home
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Displays the start up image on app start up
    ''' </summary>
    Public ReadOnly Property DisplayHomeAnimate As String
        Get
            ' The view receives one of three strings rather than a Boolean: "StartUp" in StartUp,
            ' "True" on Home, and "False" in any other mode.
            Select Case DisplayMode
                Case DisplayModeEnum.StartUp
                    Return "StartUp"
                Case DisplayModeEnum.Home
                    Return "True"
            End Select
            Return "False"
        End Get
    End Property

    Private m_ShowLookup As Boolean = True
    ''' <summary>
    ''' Gets or sets the Show Lookup flag
    ''' </summary>
    Public Property ShowLookup As Boolean Implements IConsoleViewModel.ShowLookup
        Get
            Return m_ShowLookup
        End Get
        Set(value As Boolean)
            ' Every layout property computed from ShowLookup and ActualWidth is announced here,
            ' because none of them stores a value of its own.
            If ChangePropertyValue(Of Boolean)(m_ShowLookup, value) Then
                RaisePropertyChanged("ShowLookup")
                RaisePropertyChanged("LookupPanelVisible")
                RaisePropertyChanged("DataPanelVisible")
                RaisePropertyChanged("SplitterVisible")
                RaisePropertyChanged("LKWidth")
                RaisePropertyChanged("DataWidth")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the visibility of the lookup panel
    ''' </summary>
    Public ReadOnly Property LookupPanelVisible As Boolean Implements IConsoleViewModel.LookupPanelVisible
        Get
            If ShowLookup Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property LKWidth As String
        Get
            ' Grid size strings for the lookup column. Above 800 wide, the lookup is "Auto" and
            ' the data column "3*". At 800 or below with the lookup shown, the lookup takes "*"
            ' while the data panel is hidden; with the lookup hidden, the lookup is "Auto" and
            ' data takes "*".
            If ActualWidth > 800 OrElse Not ShowLookup Then
                Return "Auto"
            Else
                Return "*"
            End If
        End Get
    End Property

    Public ReadOnly Property DataWidth As String
        Get
            ' For example, at width 1024 this returns "3*" whatever ShowLookup is. At width 600 it
            ' returns "Auto" with the lookup shown, or "*" with it hidden.
            If ActualWidth > 800 Then
                Return "3*"
            Else
                If ShowLookup Then
                    Return "Auto"
                Else
                    Return "*"
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Gets the visibility of the value panel
    ''' </summary>
    Public ReadOnly Property DataPanelVisible As Boolean
        Get
            ' The data panel is hidden only on a window 800 wide or less while the lookup is
            ' shown, so a narrow window shows one panel at a time.
            If Not ShowLookup Then
                Return True
            Else
                If ActualWidth > 800 Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the grid splitter
    ''' </summary>
    Public ReadOnly Property SplitterVisible As Boolean
        Get
            ' Shown only while both panels are visible, which never happens on a narrow window
            ' with the lookup shown.
            If DataPanelVisible And LookupPanelVisible Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property ShowWideScreenItems As Boolean
        Get
            ' The threshold here is 800 or more, while the panel widths switch only above 800. At
            ' exactly 800 wide, wide-screen items show, but the data panel still hides while the
            ' lookup is open.
            If ActualWidth >= 800 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' The top-level menu buttons, rebuilt in RunPostLocalDatabaseOpenFunctions from the loaded
    ''' menu.
    ''' </summary>
    Public Property HamburgerMenuItems As ObservableCollection(Of ToolBarItem)

    Public Property HamburgerHelpMenuItems As ObservableCollection(Of ToolBarItem)

    ''' <summary>
    ''' Flyout contents keyed by the main menu ItemKey. It is Nothing until
    ''' RunPostLocalDatabaseOpenFunctions creates it. Entries are built on first open and reused
    ''' afterwards, except the task menu entry, which DisplayTaskMenu removes and rebuilds each
    ''' time.
    ''' </summary>
    Public Property SubMenuItems As Dictionary(Of String, ObservableCollection(Of ToolBarItem))

    ''' <summary>
    ''' A named expand or collapse action for the menu grid. Notification fires only on a change, so
    ''' the same action set twice in a row reaches the view once. When another flyout is open, the
    ''' command handler sets a fast-collapse action before an expand one.
    ''' </summary>
    Private m_HamburgerMenuGridAction As String
    ''' <summary>
    ''' Gets or Sets the Action that needs to be carried out on the menu grid
    ''' </summary>
    Public Property HamburgerMenuGridAction As String
        Get
            Return m_HamburgerMenuGridAction
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_HamburgerMenuGridAction, value) Then
                RaisePropertyChanged("HamburgerMenuGridAction")
            End If
        End Set
    End Property

    Private m_ShowMenuItems As Boolean = True
    ''' <summary>
    ''' Gets or sets whether the menu items are visible
    ''' </summary>
    Public Property ShowMenuItems As Boolean
        Get
            Return m_ShowMenuItems
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_ShowMenuItems, value) Then
                RaisePropertyChanged("ShowMenuItems")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The main menu item whose flyout is open, or Nothing when none is. CurrentMenuSubItems
    ''' depends on it but is announced separately by the command handler, after the flyout contents
    ''' exist.
    ''' </summary>
    Private m_CurrentSelectedMainMenuItem As MenuItem
    ''' <summary>
    ''' Gets or sets the current <see cref="MenuItem"/>
    ''' </summary>
    Public Property CurrentSelectedMainMenuItem As MenuItem
        Get
            Return m_CurrentSelectedMainMenuItem
        End Get
        Set(value As MenuItem)
            If ChangePropertyValue(Of MenuItem)(m_CurrentSelectedMainMenuItem, value) Then
                RaisePropertyChanged("CurrentSelectedMainMenuItem")
                RaisePropertyChanged("CurrentSelectedMainMenuItemDsc")
            End If
        End Set
    End Property

    Public ReadOnly Property CurrentSelectedMainMenuItemDsc As String
        Get
            If CurrentSelectedMainMenuItem Is Nothing Then
                Return Nothing
            End If
            ' Translation keys for menu items are "Menu_" plus the item key, with ItemName passed
            ' alongside; the flyout builders use the same key pattern.
            Return language.GetLanguageString("Menu_" & CurrentSelectedMainMenuItem.ItemKey, CurrentSelectedMainMenuItem.ItemName)
        End Get
    End Property

    Private m_EnterContentArea As Boolean
    Public Property EnterContentArea As Boolean
        Get
            Return m_EnterContentArea
        End Get
        Set(value As Boolean)
            ' Unlike the other setters, this one stores and notifies on every write, and it
            ' announces "MouseEnterContent" rather than its own name.
            m_EnterContentArea = value
            RaisePropertyChanged("MouseEnterContent")
            ' Moving into the content area closes an open flyout. With "Hamburger" open the action
            ' becomes "CollapseHamburgerMenuGrid"; with any other item it becomes
            ' "CollapseItemMenuGrid". The selection is cleared, so the next click on the same item
            ' opens it again.
            If value AndAlso CurrentSelectedMainMenuItem IsNot Nothing Then
                Select Case CurrentSelectedMainMenuItem.ItemKey
                    Case "Hamburger"
                        HamburgerMenuGridAction = "CollapseHamburgerMenuGrid"
                    Case Else
                        HamburgerMenuGridAction = "CollapseItemMenuGrid"
                End Select
                CurrentSelectedMainMenuItem = Nothing
            End If
        End Set
    End Property

    Public ReadOnly Property CurrentMenuSubItems As ObservableCollection(Of ToolBarItem)
        Get
            If CurrentSelectedMainMenuItem Is Nothing Then
                Return Nothing
            End If
            ' The hamburger flyout shows HamburgerMenuItems, so it has no entry in SubMenuItems.
            If CurrentSelectedMainMenuItem.ItemKey = "Hamburger" Then
                Return Nothing
            Else
                ' The key must already be present, or the dictionary indexer throws
                ' KeyNotFoundException. The command handler therefore adds the entry before
                ' announcing this property.
                Return SubMenuItems(CurrentSelectedMainMenuItem.ItemKey)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Held as Object, so assignments such as LKDisplayView.DataContext elsewhere in this class are
    ''' resolved by late binding at run time.
    ''' </summary>
    Private m_LKDisplayView As Object
    ''' <summary>
    ''' Gets or sets the Lookup display view
    ''' </summary>
    Public Property LKDisplayView As Object
        Get
            Return m_LKDisplayView
        End Get
        Set(value As Object)
            If ChangePropertyValue(Of Object)(m_LKDisplayView, value) Then
                RaisePropertyChanged("LKDisplayView")
            End If
        End Set
    End Property


    Private m_ShowNewsPanel As Boolean = True
    ''' <summary>
    ''' Gets or sets the Tortenix News panel
    ''' </summary>
    Public Property ShowNewsPanel As Boolean
        Get
            ' The stored flag counts only above 800 wide; narrower windows always read False. The
            ' toggle command flips the value it reads, so at width 600 "ShowNews" stores True, yet
            ' the panel still reads False until the window grows past 800.
            If ActualWidth > 800 Then
                Return m_ShowNewsPanel
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_ShowNewsPanel, value) Then
                RaisePropertyChanged("ShowNewsPanel")
            End If
        End Set
    End Property

    Private m_ShowInformationPanel As Boolean = False
    ''' <summary>
    ''' Gets or sets the Information panel
    ''' </summary>
    Public Property ShowInformationPanel As Boolean
        Get
            Return m_ShowInformationPanel
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_ShowInformationPanel, value) Then
                RaisePropertyChanged("ShowInformationPanel")
            End If
        End Set
    End Property

    Private m_SelectedMenuItem As MenuItem
    ''' <summary>
    ''' Gets or sets the Selected Menu Item
    ''' </summary>
    Public Property SelectedMenuItem As MenuItem
        Get
            Return m_SelectedMenuItem
        End Get
        Set(value As MenuItem)
            If ChangePropertyValue(Of MenuItem)(m_SelectedMenuItem, value) Then
                RaisePropertyChanged("SelectedMenuItem")
            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioContactViewModelCollection As Zendevio.ViewModels.ZendevioContactViewModelCollection
        Get
            ' Read from the shared EnsembleViewModel on every access, so it reflects whichever
            ' contact collection is current.
            Return Tortenix.ViewModels.EnsembleViewModel.ZendevioContactViewModelCollection
        End Get
    End Property

    ''' <summary>
    ''' Shows the Login/Out Button
    ''' </summary>
    Public ReadOnly Property LogInOutLabelVisible As Boolean
        Get
            ' Hidden only when there is no live connection and nobody is logged in. Online, the
            ' button shows even when logged out; offline, it shows once someone is logged in.
            If BaseProxy.LiveConnection = False AndAlso LoggedIn = False Then Return False Else Return True
        End Get
    End Property

    ''' <summary>
    ''' Resets the Data Cache Menu Item
    ''' </summary>
    Public ReadOnly Property ResetDataCacheVisible As Boolean
        Get
            ' Needs an open database, a live connection and a logged-in user together. It is
            ' announced by BroadcastRefreshToolbar, not by the DatabaseIsOpen or LoggedIn setters.
            If DatabaseIsOpen AndAlso BaseProxy.LiveConnection AndAlso LoggedIn Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    ''' <summary>
    ''' Switch Database Text
    ''' </summary>
    Public ReadOnly Property SwitchDatabaseLabel As String
        Get
            If DatabaseIsOpen Then
                Return "Change Database"
            Else
                Return "Open Database"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Home To main menu Tooptip Text
    ''' </summary>
    Public ReadOnly Property Home_ToolTip As String
        Get
            Return language.GetLanguageString("Home_ToolTip", "Home to main menu")
        End Get
    End Property

    ''' <summary>
    ''' View User Tooptip Text
    ''' </summary>
    Public ReadOnly Property ViewUser_ToolTip As String
        Get
            Return language.GetLanguageString("ViewUser_ToolTip", "View User")
        End Get
    End Property

    ''' <summary>
    ''' Edit User Tooptip Text
    ''' </summary>
    Public ReadOnly Property EditUser_ToolTip As String
        Get
            Return language.GetLanguageString("EditUser_ToolTip", "Edit User")
        End Get
    End Property

    ''' <summary>
    ''' Reset Password Tooptip Text
    ''' </summary>
    Public ReadOnly Property ResetPassword_ToolTip As String
        Get
            Return language.GetLanguageString("ResetPassword_ToolTip", "Reset Password")
        End Get
    End Property

    ''' <summary>
    ''' Change Signin Tooptip Text
    ''' </summary>
    Public ReadOnly Property ChangeSignin_ToolTip As String
        Get
            Return language.GetLanguageString("ChangeSignin_ToolTip", "Change Signin")
        End Get
    End Property

    ''' <summary>
    ''' Save Tooptip Text
    ''' </summary>
    Public ReadOnly Property Save_ToolTip As String
        Get
            Return language.GetLanguageString("Save_ToolTip", "Save")
        End Get
    End Property

    ''' <summary>
    ''' You can change you pin
    ''' </summary>
    Public ReadOnly Property ChangePinAnytime_Label As String
        Get
            Return language.GetLanguageString("ChangePinAnytime_Label", "(You can change you PIN at any time providing you are logged in)")
        End Get
    End Property

    ''' <summary>
    ''' Plese enter a pin number
    ''' </summary>
    Public ReadOnly Property EnterPinOffline_Label As String
        Get
            Return language.GetLanguageString("EnterPinOffline_Label", "Enter a 4 Digit PIN to use when working offline")
        End Get
    End Property

    ''' <summary>
    ''' Please enter a pin number
    ''' </summary>
    Public ReadOnly Property EnterPin_Label As String
        Get
            Return language.GetLanguageString("EnterPin_Label", "Enter your 4 Digit Pin")
        End Get
    End Property

    ''' <summary>
    ''' Confirm Pin Tooptip
    ''' </summary>
    Public ReadOnly Property ConfirmPin_ToolTip As String
        Get
            Return language.GetLanguageString("ConfirmPin_ToolTip", "Confirm Pin Number")
        End Get
    End Property

    ''' <summary>
    ''' Pin Number Tooptip
    ''' </summary>
    Public ReadOnly Property PinNo_ToolTip As String
        Get
            Return language.GetLanguageString("PinNo_ToolTip", "Pin Number")
        End Get
    End Property

    ''' <summary>
    ''' Test Database Warning message
    ''' </summary>
    Public ReadOnly Property WarningTest_Label As String
        Get
            Return language.GetLanguageString("WarningTest_ToolTip", "Warning - You are currently working with a Test Database")
        End Get
    End Property

    ''' <summary>
    ''' New Notifications
    ''' </summary>
    Public ReadOnly Property NewNotifications_ToolTip As String
        Get
            Return language.GetLanguageString("NewNotifications_ToolTip", "You have New Notifications")
        End Get
    End Property

    ''' <summary>
    ''' Mark the notification as read
    ''' </summary>
    Public ReadOnly Property ReadNotifications_ToolTip As String
        Get
            Return language.GetLanguageString("ReadNotifications_ToolTip", "Mark the notification as read")
        End Get
    End Property

    ''' <summary>
    ''' Click to sign in
    ''' </summary>
    Public ReadOnly Property SignIn_Label As String
        Get
            Return language.GetLanguageString("SignIn_Label", "Click to sign in")
        End Get
    End Property

    ''' <summary>
    ''' Hide List
    ''' </summary>
    Public ReadOnly Property HideList_ToolTip As String
        Get
            Return language.GetLanguageString("HideList_ToolTip", "Hide List")
        End Get
    End Property

    ''' <summary>
    ''' Show List
    ''' </summary>
    Public ReadOnly Property ShowList_ToolTip As String
        Get
            Return language.GetLanguageString("ShowList_ToolTip", "Show List")
        End Get
    End Property
    ''' <summary>
    ''' Pin
    ''' </summary>
    Public ReadOnly Property Pin_Label As String
        Get
            Return language.GetLanguageString("Pin_Label", "Pin : ")
        End Get
    End Property
    ''' <summary>
    ''' Mismatch
    ''' </summary>
    Public ReadOnly Property Mismatch_Label As String
        Get
            Return language.GetLanguageString("Mismatch_Label", "(Mismatch)")
        End Get
    End Property
    ''' <summary>
    ''' Cancel
    ''' </summary>
    Public ReadOnly Property Cancel_Label As String
        Get
            Return language.GetLanguageString("Cancel_Label", "Cancel")
        End Get
    End Property
    ''' <summary>
    ''' Confirm
    ''' </summary>
    Public ReadOnly Property Confirm_Label As String
        Get
            Return language.GetLanguageString("Confirm_Label", "Confirm")
        End Get
    End Property
    ''' <summary>
    ''' Tortenix News
    ''' </summary>
    Public ReadOnly Property TortenixNews_Label As String
        Get
            Return language.GetLanguageString("TortenixNews_Label", "Tortenix News")
        End Get
    End Property
    ''' <summary>
    ''' Hide News
    ''' </summary>
    Public ReadOnly Property HideNews_Label As String
        Get
            Return language.GetLanguageString("HideNews_Label", "Hide News")
        End Get
    End Property
    ''' <summary>
    ''' Show News
    ''' </summary>
    Public ReadOnly Property ShowNews_Label As String
        Get
            Return language.GetLanguageString("ShowNews_Label", "Show News")
        End Get
    End Property
    ''' <summary>
    ''' Confirm : 
    ''' </summary>
    Public ReadOnly Property Confirmcolon_Label As String
        Get
            Return language.GetLanguageString("Confirmcolon_Label", "Confirm : ")
        End Get
    End Property

    ''' <summary>
    ''' Switch Database Menu Item should be visible when we have logged in or if we are working offline
    ''' </summary>
    Public ReadOnly Property SwitchDatabaseVisible As Boolean
        Get
            ' Hidden only when online and logged out. Offline it always shows; online it needs a
            ' logged-in user.
            If LoggedIn = False And BaseProxy.LiveConnection Then Return False Else Return True
        End Get
    End Property

    ''' <summary>
    ''' Gets the icon that should be displayed in the top left hand corner of the application
    ''' </summary>
    Public ReadOnly Property WindowIcon As String
        Get
            Return "M16.6875,43.4995803833008L16.6875,71.0620803833008 24.9375,71.0620803833008 28.77392578125,70.8291702270508 32.126953125,70.1304397583008 34.99658203125,68.9658889770508 37.3828125,67.3355178833008 39.25927734375,65.2803421020508 40.599609375,62.8413772583008 41.40380859375,60.0186233520508 41.671875,56.8120803833008 41.42578125,53.6919631958008 40.6875,50.987865447998 39.45703125,48.699779510498 37.734375,46.827709197998 35.51953125,45.371654510498 32.8125,44.331615447998 29.61328125,43.7075881958008 25.921875,43.4995803833008 16.6875,43.4995803833008z M8.8125,36.3745803833008L27.28125,36.3745803833008 32.36865234375,36.7027053833008 36.849609375,37.6870803833008 40.72412109375,39.3277053833008 43.9921875,41.6245803833008 46.5864219665527,44.519115447998 48.4394493103027,47.952709197998 49.5512657165527,51.925365447998 49.921875,56.4370803833008 49.5102500915527,61.0015335083008 48.2753868103027,65.1323928833008 46.2172813415527,68.8296585083008 43.3359375,72.0933303833008 39.75439453125,74.7593460083008 35.595703125,76.6636428833008 30.85986328125,77.8062210083008 25.546875,78.1870803833008 16.6875,78.1870803833008 16.6875,103.593330383301 8.8125,103.593330383301 8.8125,36.3745803833008z"
        End Get
    End Property

    Public Sub New()

        MyBase.New()
        ' Set before anything else so resource and type lookups have an assembly to read from.
        Assembly = System.Reflection.Assembly.GetExecutingAssembly

        If Bootstrapper.RunBackgroundThreads Then
            ' IsBackground lets the process exit without waiting for this endless loop.
            CheckForInputThread = New Thread(AddressOf CheckForInput)
            CheckForInputThread.IsBackground = True
            CheckForInputThread.Start()
        End If

        ' When the database manager cancels, the console returns to Home with the menu items shown
        ' again. EnsembleViewModel.DatabaseManagerViewModel must already exist when the console is
        ' constructed.
        EnsembleViewModel.DatabaseManagerViewModel.CancelAction = Sub()
                                                                      DisplayMode = DisplayModeEnum.Home
                                                                      ShowMenuItems = True
                                                                  End Sub


    End Sub

    Private Sub FireOffLocalDatabaseSyncTask()
        ' Guarded by the same Bootstrapper flag as the idle thread, so with background threads
        ' off, no local sync starts from here.
        If Bootstrapper.RunBackgroundThreads Then
            'Start a separate thread for the local database updates to run

            Dim DBUserTaskThread As New Thread(Async Sub()
                                                   ' The thread runs an Async Sub, so the thread itself
                                                   ' ends at the first incomplete await, and the
                                                   ' remaining sync work continues wherever that await
                                                   ' resumes. Nothing in this class waits for the sync
                                                   ' to finish.
                                                   Await EnsembleViewModel.DatabaseManagerViewModel.ManageDatabaseSyncAsync()
                                               End Sub)
            DBUserTaskThread.IsBackground = True

            DBUserTaskThread.Start()
        End If
    End Sub

    Private Sub FireOffUserTasks()
        If Bootstrapper.RunBackgroundThreads Then
            'Start a separate thread for the user tasks to run

            Dim UserTaskThread As New Thread(AddressOf EnsembleViewModel.DatabaseManagerViewModel.ManageTasksAsync)
            ' ManageTasksAsync is the thread's entry point, and any result it returns is
            ' discarded, so the tasks run unobserved alongside the UI.
            UserTaskThread.IsBackground = True

            UserTaskThread.Start()

        End If
    End Sub

    ''' <summary>
    ''' Sets up the view to register the database
    ''' </summary>
    Public Sub SetViewToRegisterDatabase()

        ' The console switches to RegisterDatabase first. The database manager then shows the
        ' register options when online, or a no-registration notice when offline.
        DisplayMode = DisplayModeEnum.RegisterDatabase
        If BaseProxy.LiveConnection Then
            EnsembleViewModel.DatabaseManagerViewModel.DisplayMode = DatabaseManagerViewModel.DisplayModeEnum.RegisterOptionDatabase
        Else
            'Notification cannot register database in offline database
            EnsembleViewModel.DatabaseManagerViewModel.DisplayMode = DatabaseManagerViewModel.DisplayModeEnum.NoRegisterDatabase

        End If

    End Sub

    ''' <summary>
    ''' Checks for user inactivity and logs out if there is no activity
    ''' </summary>
    Public Sub CheckForInput()
        Do
            Try
                ' Sleeps one minute between checks. An interrupt, an abort or any other failure
                ' during the sleep ends the loop, and with it the thread.
                Thread.Sleep(60000)
            Catch threadInterruptedException As ThreadInterruptedException
                Exit Do
            Catch threadAbortException As ThreadAbortException
                Exit Do
            Catch ex As Exception
                Exit Do
            End Try
            ' Errors during a single check are swallowed by the Catch below, so one failed read
            ' does not stop later checks.
            Try
                Dim LastInput As Date = Bootstrapper.PlatformHelper.GetLastDeviceInput
                ' Idle time decides the action. Over 15 minutes idle, a record card view returns
                ' Home whatever the card's view mode. Between 5 and 15 minutes, it returns Home
                ' only if the card is in Browse mode or no card exists. Under 5 minutes, the
                ' welcome image is refreshed if it has been showing for over 2 minutes. So 7
                ' minutes idle in a non-Browse mode keeps the card, while 16 minutes idle sends it
                ' Home.
                If Date.Now > LastInput.AddMinutes(15) Then
                    'Return to the home screen if necessary
                    If DisplayMode = DisplayModeEnum.RecordCardDataDisplay Then
                        DisplayMode = DisplayModeEnum.Home
                    End If
                ElseIf Date.Now > LastInput.AddMinutes(5) Then
                    If DisplayMode = DisplayModeEnum.RecordCardDataDisplay Then
                        If CollectionDisplayContainerViewModel IsNot Nothing AndAlso CollectionDisplayContainerViewModel.RecordCardViewModel IsNot Nothing Then
                            If CollectionDisplayContainerViewModel.RecordCardViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                                DisplayMode = DisplayModeEnum.Home
                            End If
                        Else
                            DisplayMode = DisplayModeEnum.Home
                        End If
                    End If
                Else
                    ' This branch runs whatever the display mode. Announcing
                    ' ProductWelcomeImageStream makes the next read pick a new random image, since
                    ' more than 2 minutes have passed. These changes are made from the idle
                    ' thread, not the UI thread.
                    If DateTime.Now > LastHomeDisplay.AddMinutes(2) Then
                        RaisePropertyChanged("ProductWelcomeImageStream")
                    End If
                End If
            Catch ex As Exception

            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Gets the next welcome image
    ''' </summary>
    Private Function GetNextWelcomeImage() As Stream
        ' The folder is WelcomeImages under the "Ensemble" application data folder. The first call
        ' builds WelcomeImageList from disk and may start a background download. Every call
        ' returns a newly opened stream, which the caller owns.
        Dim WelcomeImagesFolder As String = Path.Combine(Bootstrapper.PlatformHelper.GetApplicationDataFolder("Ensemble"), "WelcomeImages")

        ' The folder is scanned only while the list is Nothing, so files added to it later are
        ' seen only if the download pass below adds their names.
        If WelcomeImageList Is Nothing Then
            WelcomeImageList = New List(Of String)

            Dim di As New DirectoryInfo(WelcomeImagesFolder)

            ' Created when missing so that GetFiles below has a folder to enumerate.
            If Not di.Exists Then
                di.Create()
            End If

            Dim ZeroSizeFileList As New List(Of FileInfo)

            ' Zero-length files are kept out of the list and deleted after the loop, so deletion
            ' does not disturb the enumeration. A delete that fails is ignored, and the file
            ' simply stays unlisted.
            For Each fi As FileInfo In di.GetFiles
                If fi.Length = 0 Then
                    ZeroSizeFileList.Add(fi)
                Else
                    WelcomeImageList.Add(fi.Name)
                End If
            Next

            For Each fi As FileInfo In ZeroSizeFileList
                'The file is empty so shouldnt exist
                Try
                    fi.Delete()
                Catch ex As Exception

                End Try
            Next

            ' Checked only on the first call. If the app is offline then, this instance never
            ' attempts the download.
            If BaseProxy.LiveConnection Then
                'Check for any new files if we have an online connection

                Task.Run(Async Function()
                             ' Runs on the thread pool and is not awaited. The first image is
                             ' chosen from what is already on disk while the listing and downloads
                             ' continue.
                             Dim DataProxy As New AzureBlobManagerProxy
                             'Only get blobs from the WelcomeImages sub containers
                             Dim Reply As ServerObjectListReplyContext(Of String) = Await DataProxy.ListTortenixContainerFolderAsync(Tortenix.Xperios.Core.DataEnums.AzureStoreAccountEnum.Ensemble, "ensemble", "WelcomeImages")

                             If Not Reply.Success Then
                                 EnsembleViewModel.LogError(Reply.ErrorContext)
                                 ' A failed listing is logged and ends the download pass; the
                                 ' images already on disk stay in use.
                                 Exit Function
                             End If

                             'Check which blobs haven't been downloaded and download

                             Dim WI As String

                             For Each WI In Reply.ObjectList

                                 Dim URI As New System.Uri(WI)
                                 ' The fourth path segment is taken as the file name. For a blob
                                 ' path /ensemble/WelcomeImages/spring.png, the segments are "/",
                                 ' "ensemble/", "WelcomeImages/" and "spring.png". So "spring.png"
                                 ' is both the local file name and the name passed to
                                 ' GetContainerSecureURIAsync.
                                 Dim WelcomeImage As String = URI.Segments(3)

                                 Dim AlreadyListed As Boolean
                                 ' The list is locked because the download callbacks and
                                 ' GetNextWelcomeImage can touch it at the same time.
                                 SyncLock WelcomeImageList
                                     AlreadyListed = WelcomeImageList.Any(Function(x) x = WelcomeImage)
                                 End SyncLock
                                 ' Names already listed, whether found on disk or downloaded
                                 ' earlier, are skipped.
                                 If AlreadyListed Then
                                     'Already downloaded
                                     Continue For
                                 End If

                                 'The file hasn't been downloaded so lets download it
                                 Dim NewFileName As String = Path.Combine(di.FullName, WelcomeImage)

                                 Dim UriReply As Tortenix.Xperios.Core.ServerURIReplyContext = Await DataProxy.GetContainerSecureURIAsync(Tortenix.Xperios.Core.DataEnums.AzureStoreAccountEnum.Ensemble, "ensemble", "WelcomeImages", WelcomeImage, 60)

                                 ' A failed URI request is logged, and only that image is skipped.
                                 If Not UriReply.Success Then
                                     EnsembleViewModel.LogError(UriReply.ErrorContext)
                                     Continue For
                                 End If

                                 Dim wc As New System.Net.WebClient
                                 ' The name is added to the list only after the download finishes
                                 ' without error. A failed download is logged and never offered
                                 ' for display.
                                 AddHandler wc.DownloadFileCompleted, Sub(sender, e)
                                                                          If e.Error IsNot Nothing Then
                                                                              EnsembleViewModel.LogError(e.Error, "GetNextWelcomeImage", "Download of " & WelcomeImage)
                                                                          Else
                                                                              SyncLock WelcomeImageList
                                                                                  WelcomeImageList.Add(WelcomeImage)
                                                                              End SyncLock
                                                                          End If

                                                                      End Sub
                                 ' Started without waiting, so all missing images download in
                                 ' parallel, each with its own WebClient.
                                 wc.DownloadFileAsync(UriReply.URI, NewFileName)
                             Next

                         End Function)
            End If


        End If

        SyncLock WelcomeImageList
            ' Inside the lock, so the count, the index choice and the element read all see the
            ' same list.
            If WelcomeImageList.Count > 0 Then
                'We have some images to display
                If LastHomeDisplay = DateTime.MinValue OrElse LastHomeDisplay.AddMinutes(2) < DateTime.Now Then
                    'Get a random next number image
                    Dim rndGenerator As New Random
                    ' A new index is drawn on the first read, after DisplayMode has reset
                    ' LastHomeDisplay to MinValue, or when the last read was over 2 minutes ago. A
                    ' read 1 minute after the last keeps the same image; a read 3 minutes after
                    ' draws again, and the draw can land on the same index. With 5 images the
                    ' index is 0 to 4.
                    CurrentWelcomeImage = rndGenerator.Next(0, WelcomeImageList.Count)
                End If

                ' Updated on every read, so steady reads less than 2 minutes apart keep the same
                ' image indefinitely.
                LastHomeDisplay = DateTime.Now
                Try

                    ' If the file cannot be opened, for instance because it was removed after the
                    ' list was built, the embedded default image is returned instead.
                    Return File.OpenRead(Path.Combine(WelcomeImagesFolder, WelcomeImageList(CurrentWelcomeImage)))
                Catch ex As Exception
                    Return Assembly.GetManifestResourceStream(Assembly.GetName.Name & ".ProductWelcomeDefault.png")
                End Try

            Else
                LastHomeDisplay = DateTime.Now
                ' With no usable images on disk, the embedded default is returned.
                Return Assembly.GetManifestResourceStream(Assembly.GetName.Name & ".ProductWelcomeDefault.png")
            End If
        End SyncLock

    End Function

    Public Sub BroadcastRefreshToolbar() Implements IConsoleViewModel.BroadcastRefreshToolbar
        ' The ConnectionState text follows BaseProxy.LiveConnection as it stands when this runs.
        If BaseProxy.LiveConnection Then
            ConnectionState = "Online | "
        Else
            ConnectionState = "Offline | "
        End If
        RaisePropertyChanged("SwitchDatabaseVisible")

        RaisePropertyChanged("LogInOutLabelVisible")

        RaisePropertyChanged("ResetDataCacheVisible")

        Dim message As New WindowMessage
        message.WindowMessageType = WindowMessage.WindowMessageTypeEnum.Refresh
        ' Open record card windows get a Refresh message through the view loader; the panels
        ' inside the console are refreshed below.
        DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).MessageRecordCardWindows(message)

        If CollectionDisplayContainerViewModel IsNot Nothing Then
            For Each DP As DisplayPanelViewModel In CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.DisplayPanels
                ' Only panels whose view model implements IRecordCardBaseViewModel have a toolbar
                ' to refresh; other panel types are skipped. DisplayPanelCollectionViewModel must
                ' be set whenever the container exists, as RunPostLocalDatabaseOpenFunctions does.
                If GetType(IRecordCardBaseViewModel).IsAssignableFrom(DP.ViewModel.GetType) Then
                    DirectCast(DP.ViewModel, IRecordCardBaseViewModel).RefreshToolBar()
                End If
            Next
        End If


    End Sub

    ''' <summary>
    ''' Publicly exposed method that allows the user Culture 
    ''' information to be changed after the initial user start
    ''' up of the application
    ''' </summary>
    Public Sub RefreshCurrentUser()

        Try
            ' The format culture comes from the configuration's CultureCode. When it differs from
            ' the current thread's culture name, for example "en-GB" against "en-US", a specific
            ' culture is created and applied. Bootstrapper.UserCulture is updated even when the
            ' two already match.
            Dim UserCultureInfo As Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
            Dim NewUserCultureInfo As Globalization.CultureInfo = Nothing

            If EnsembleViewModel.CurrentConfiguration.CultureCode IsNot Nothing AndAlso EnsembleViewModel.CurrentConfiguration.CultureCode <> "" Then
                If EnsembleViewModel.CurrentConfiguration.CultureCode <> UserCultureInfo.Name Then
                    ' Only the calling thread's culture changes. Any failure, such as an unknown
                    ' culture code or a missing configuration, is swallowed, and the culture stays
                    ' as it was.
                    NewUserCultureInfo = Globalization.CultureInfo.CreateSpecificCulture(EnsembleViewModel.CurrentConfiguration.CultureCode)
                End If
                Bootstrapper.UserCulture = EnsembleViewModel.CurrentConfiguration.CultureCode
            End If

            If NewUserCultureInfo IsNot Nothing Then
                System.Threading.Thread.CurrentThread.CurrentCulture = NewUserCultureInfo
            End If
        Catch ex As Exception

        End Try

        Try
            ' The UI culture comes from the current contact's two-letter language code, compared
            ' with the current UI culture's two-letter name. "fr" against "en" creates the
            ' specific culture for "fr" and applies it to this thread. Failures are swallowed as
            ' above.
            Dim UiCultureInfo As Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentUICulture
            Dim NewUserUiInfo As Globalization.CultureInfo = Nothing

            If ZendevioContactViewModelCollection IsNot Nothing AndAlso ZendevioContactViewModelCollection.CurrentListViewModel.Language IsNot Nothing Then
                If ZendevioContactViewModelCollection.CurrentListViewModel.Language.Language2Code <> UiCultureInfo.TwoLetterISOLanguageName Then
                    NewUserUiInfo = Globalization.CultureInfo.CreateSpecificCulture(ZendevioContactViewModelCollection.CurrentListViewModel.Language.Language2Code)
                End If
                Bootstrapper.UserLanguage = ZendevioContactViewModelCollection.CurrentListViewModel.Language.Language2Code
            End If

            If NewUserUiInfo IsNot Nothing Then
                System.Threading.Thread.CurrentThread.CurrentUICulture = NewUserUiInfo
            End If
        Catch ex As Exception

        End Try

        RaisePropertyChanged("")
    End Sub

#Region "Hamburger Menu Button"

    Private m_MenuBarButtonCommand As Object
    Public ReadOnly Property MenuBarButtonCommand As Object
        Get
            ' Created once through the resolved ICommandFactory and reused. The same instance is
            ' handed to the group toolbar items built in the flyout code below.
            If m_MenuBarButtonCommand Is Nothing Then
                Dim CommandFactory As ICommandFactory = DirectCast(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_MenuBarButtonCommand = CommandFactory.CreateCommandInstance(AddressOf MenuBarButtonCommandExecute, AddressOf MenuBarButtonCommandCanExecute)
            End If
            Return m_MenuBarButtonCommand
        End Get
    End Property

    Private Function MenuBarButtonCommandCanExecute(arg As Object) As Boolean
        ' The command is always enabled; each key decides for itself whether it can act.
        Return True
    End Function

    Private Async Sub MenuBarButtonCommandExecute(Param As Object)

        ' Any open flyout is dealt with first. Pressing the open item's key again closes it
        ' normally and stops. Pressing a different key collapses the open flyout quickly, then
        ' carries on to the new action. "Home" is exempt from the close-again rule.
        If CurrentSelectedMainMenuItem IsNot Nothing Then
            If CurrentSelectedMainMenuItem.ItemKey <> "Home" AndAlso CurrentSelectedMainMenuItem.ItemKey = CStr(Param) Then
                'The open menu has been clicked again so close it
                Select Case CurrentSelectedMainMenuItem.ItemKey
                    Case "Hamburger"
                        HamburgerMenuGridAction = "CollapseHamburgerMenuGrid"
                    Case Else
                        HamburgerMenuGridAction = "CollapseItemMenuGrid"
                End Select
                CurrentSelectedMainMenuItem = Nothing
                Exit Sub
            End If

            Select Case CurrentSelectedMainMenuItem.ItemKey
                Case "Hamburger"
                    HamburgerMenuGridAction = "FastCollapseHamburgerMenuGrid"
                Case Else
                    HamburgerMenuGridAction = "FastCollapseItemMenuGrid"
            End Select
        End If

        Dim Item As MenuItem = Nothing
        ' Only the top-level menu entries are searched, so Item is Nothing for flyout entries,
        ' popup keys and PIN keys. The Case Else branch uses this to tell a top-level item from a
        ' flyout entry.
        If MenuManager.MenuStack IsNot Nothing Then
            Item = MenuManager.MenuStack.ChildItems.Where(Function(X) X.ItemKey = CStr(Param)).FirstOrDefault
        End If

        Select Case CStr(Param)
            Case "ShowNotifications"
                ShowNotifications = Not ShowNotifications
                ' Toggles the private flag and recomputes how many notification rows to show.
                SetNoOfNotificationsToShow()

            Case "ShowNews", "HideNews"
                ' Both keys toggle the current value as read, which depends on the window width
                ' (see ShowNewsPanel).
                ShowNewsPanel = Not ShowNewsPanel

            Case "HideLookup"
                ShowLookup = False

            Case "ShowLookup"
                ShowLookup = True

            Case "popup_AccountSettings"
                DisplayMode = DisplayModeEnum.AccountSettings
                PopupMenuOpen = False

            Case "popup_LogInOut"
                PopupMenuOpen = False
                ' Logging out needs CloseDatabase to succeed first; if it returns False, nothing
                ' else changes. Otherwise the configuration-based toolbar texts and user name are
                ' announced and the display session ends. Only a successful sign-out then returns
                ' the console to Home with the menu hidden.
                If LoggedIn Then
                    If DatabaseManagerViewModel.CloseDatabase() Then
                        DatabaseIsOpen = False
                        RaisePropertyChanged("CustomerName")
                        RaisePropertyChanged("ConnectionID")
                        RaisePropertyChanged("InTestModeWarningMessageVisible")
                        RaisePropertyChanged("UserName")
                        RaisePropertyChanged("UserNameAbbrv")
                        If CollectionDisplayContainerViewModel IsNot Nothing Then
                            CollectionDisplayContainerViewModel.EndSession()
                        End If
                        Dim SignOutReply As ServerReplyContext = Await DatabaseManagerViewModel.SignOut()
                        If SignOutReply.Success Then
                            DisplayMode = DisplayModeEnum.Home
                            ShowMenuItems = False
                        End If
                    End If
                Else
                    ' Logging in awaits SignIn, and on success moves to database selection with
                    ' the menu hidden; a failed sign-in leaves the display unchanged.
                    Dim SignInReply As ServerReplyContext = Await DatabaseManagerViewModel.SignIn()
                    If SignInReply.Success Then
                        DisplayMode = DisplayModeEnum.SelectDatabase
                        ShowMenuItems = False
                    End If
                End If

            Case "popup_ChangePin"
                DisplayMode = DisplayModeEnum.SetPinDisplay
                PopupMenuOpen = False

            Case "popup_SwitchDatabase"
                DisplayMode = DisplayModeEnum.SelectDatabase
                ' The first known connection is preselected when there is one, and the current
                ' display session is ended.
                If DatabaseManagerViewModel.DatabaseConnections.Count > 0 Then
                    DatabaseManagerViewModel.SelectedDataConnection = DatabaseManagerViewModel.DatabaseConnections(0)
                End If
                PopupMenuOpen = False
                ShowMenuItems = False
                If CollectionDisplayContainerViewModel IsNot Nothing Then
                    CollectionDisplayContainerViewModel.EndSession()
                End If

            Case "popup_ResetCache"
                ShowMenuItems = False
                ' Only the resync flag is set here; no sync is started from this branch.
                LocalDatabase.ForceResync = True
                PopupMenuOpen = False

            Case "popup_LightTheme"
                ' The style manager is resolved on each press, and each theme key passes its own
                ' style name.
                DirectCast(Bootstrapper.Resolve(GetType(IStyleManager)), IStyleManager).SetStyle("Light")
                PopupMenuOpen = False

            Case "popup_DarkTheme"
                DirectCast(Bootstrapper.Resolve(GetType(IStyleManager)), IStyleManager).SetStyle("Dark")
                PopupMenuOpen = False

            Case "popup_BlueTheme"
                DirectCast(Bootstrapper.Resolve(GetType(IStyleManager)), IStyleManager).SetStyle("Blue")
                PopupMenuOpen = False

            Case "popup_AutumnTheme"
                DirectCast(Bootstrapper.Resolve(GetType(IStyleManager)), IStyleManager).SetStyle("Autumn")
                PopupMenuOpen = False

            Case "popup_SpringTheme"
                DirectCast(Bootstrapper.Resolve(GetType(IStyleManager)), IStyleManager).SetStyle("Spring")
                PopupMenuOpen = False

            Case "popup_HighContrastTheme"
                DirectCast(Bootstrapper.Resolve(GetType(IStyleManager)), IStyleManager).SetStyle("HighContrast")
                PopupMenuOpen = False

            Case "popup_ShowArchive"
                PopupMenuOpen = False

            Case "popup_WorkOffline"
                PopupMenuOpen = False

            Case "popup_CloseTortenix"
                ' The display session ends first. The application closes only when CloseDatabase
                ' returns True, and OKToCloseSoftware is set before CloseAction runs, so anything
                ' reading it during the close sees True.
                If CollectionDisplayContainerViewModel IsNot Nothing Then
                    CollectionDisplayContainerViewModel.EndSession()
                End If
                If DatabaseManagerViewModel.CloseDatabase() Then
                    DatabaseIsOpen = False
                    OKToCloseSoftware = True
                    EnsembleViewModel.CloseAction.Invoke()
                End If

            Case "ConfirmPin"
                ' The four 'a' boxes are combined by place value: "4","7","0","2" gives 4000 + 700
                ' + 0 + 2 = 4702, and "0","1","2","3" gives 123. Each box must hold a numeric
                ' string, because CInt throws on empty or non-numeric text.
                Dim PinNumber As Integer = CInt(PIN_1a) * 1000 + CInt(PIN_2a) * 100 + CInt(PIN_3a) * 10 + CInt(PIN_4a)
                ' While a PIN is being set, only the 'a' row is saved. The 'b' row served only to
                ' let ClearPinFocus decide PinConfirmVisible from a box-by-box match.
                If DisplayMode = DisplayModeEnum.SetPinDisplay Then
                    ' The PIN is stored locally against the contact's ZendevioID.
                    ' InitialiseConsoleViewModel reads it back through GetPIN to decide whether to
                    ' ask for one.
                    LocalDatabase.SaveZendevioID(ZendevioContactViewModelCollection.CurrentListViewModel.ZendevioID, PinNumber)
                    ' After saving, the console goes Home and every box is cleared.
                    DisplayMode = DisplayModeEnum.Home
                    ClearPin()
                Else
                    ' Offline validation checks the local data connection against the number. On
                    ' success, the same DatabaseConnected path used online opens the database.
                    ' Either failure shows an error under "Validate PIN" and leaves the entered
                    ' digits in place for another try.
                    Dim PinReply As ServerReplyContext = Await DatabaseManagerViewModel.ValidateLocalDataConnection(PinNumber)
                    If PinReply.Success Then
                        PinReply = Await DatabaseConnected()
                        If PinReply.Success Then
                            DisplayMode = DisplayModeEnum.Home
                            ClearPin()
                        Else
                            DisplayErrorMessage("Validate PIN", PinReply.ErrorContext)
                        End If
                    Else
                        DisplayErrorMessage("Validate PIN", PinReply.ErrorContext)
                    End If
                End If

            Case "CancelPin"
                DisplayMode = DisplayModeEnum.Home

            Case "KeyRight_Pin_1a"
                ' The Key commands move focus between boxes in the order 1a, 2a, 3a, 4a, 1b, 2b,
                ' 3b, 4b. Right moves one box on and left one box back, each after ClearPinFocus
                ' has reset every flag.
                ClearPinFocus()
                PIN_2a_IsFocused = True

            Case "KeyLeft_Pin_2a"
                ClearPinFocus()
                PIN_1a_IsFocused = True

            Case "KeyRight_Pin_2a"
                ClearPinFocus()
                PIN_3a_IsFocused = True

            Case "KeyBackspace_Pin_2a"
                ' Backspace on an empty box moves focus to the previous box. On a filled box it
                ' empties the box, and because the setter itself moves focus on, the box's own
                ' focus flag is set again afterwards.
                ClearPinFocus()
                If PIN_2a = "" Then
                    PIN_1a_IsFocused = True
                Else
                    PIN_2a = ""
                    PIN_2a_IsFocused = True
                End If

            Case "KeyLeft_Pin_3a"
                ClearPinFocus()
                PIN_2a_IsFocused = True

            Case "KeyRight_Pin_3a"
                ClearPinFocus()
                PIN_4a_IsFocused = True

            Case "KeyBackspace_Pin_3a"
                ClearPinFocus()
                If PIN_3a = "" Then
                    PIN_2a_IsFocused = True
                Else
                    PIN_3a = ""
                    PIN_3a_IsFocused = True
                End If

            Case "KeyLeft_Pin_4a"
                ClearPinFocus()
                PIN_3a_IsFocused = True

            Case "KeyRight_Pin_4a"
                ClearPinFocus()
                ' From the last 'a' box, right moves to the first confirmation box.
                PIN_1b_IsFocused = True

            Case "KeyBackspace_Pin_4a"
                ClearPinFocus()
                If PIN_4a = "" Then
                    PIN_3a_IsFocused = True
                Else
                    PIN_4a = ""
                    PIN_4a_IsFocused = True
                End If

            Case "KeyLeft_Pin_1b"
                ClearPinFocus()
                PIN_4a_IsFocused = True

            Case "KeyRight_Pin_1b"
                ClearPinFocus()
                PIN_2b_IsFocused = True

            Case "KeyBackspace_Pin_1b"
                ClearPinFocus()
                If PIN_1b = "" Then
                    PIN_4a_IsFocused = True
                Else
                    PIN_1b = ""
                    PIN_1b_IsFocused = True
                End If

            Case "KeyLeft_Pin_2b"
                ClearPinFocus()
                PIN_1b_IsFocused = True

            Case "KeyRight_Pin_2b"
                ClearPinFocus()
                PIN_3b_IsFocused = True

            Case "KeyBackspace_Pin_2b"
                ClearPinFocus()
                If PIN_2b = "" Then
                    PIN_1b_IsFocused = True
                Else
                    PIN_2b = ""
                    PIN_2b_IsFocused = True
                End If

            Case "KeyLeft_Pin_3b"
                ClearPinFocus()
                PIN_2b_IsFocused = True

            Case "KeyRight_Pin_3b"
                ClearPinFocus()
                PIN_4b_IsFocused = True

            Case "KeyBackspace_Pin_3b"
                ClearPinFocus()
                If PIN_3b = "" Then
                    PIN_2b_IsFocused = True
                Else
                    PIN_3b = ""
                    PIN_3b_IsFocused = True
                End If

            Case "KeyLeft_Pin_4b"
                ClearPinFocus()
                PIN_3b_IsFocused = True

            Case "KeyBackspace_Pin_4b"
                ClearPinFocus()
                If PIN_4b = "" Then
                    PIN_3b_IsFocused = True
                Else
                    PIN_4b = ""
                    PIN_4b_IsFocused = True
                End If

            Case "Hamburger"
                ' The hamburger flyout shows the HamburgerMenuItems list; no SubMenuItems entry is
                ' used.
                HamburgerMenuGridAction = "ExpandHamburgerMenuGrid"
                CurrentSelectedMainMenuItem = Item

            Case "Home"
                ' Going Home clears the current task type and ends the display session.
                ' CollectionDisplayContainerViewModel must already exist, so this key needs
                ' RunPostLocalDatabaseOpenFunctions to have run.
                DisplayMode = DisplayModeEnum.Home
                CurrentSelectedMainMenuItem = Item
                EnsembleViewModel.TasksViewModel.ClearCurrentTaskType()
                CollectionDisplayContainerViewModel.EndSession()

            Case "Assistance"
                DisplayMode = DisplayModeEnum.Home
                CurrentSelectedMainMenuItem = Item
                ' The mode is set to Home first; DisplayAssistanceView then switches it to
                ' ListDisplay once its view loads.
                DisplayAssistanceView()

            Case Else
                ' A top-level item. A task menu gets its flyout rebuilt. An item with exactly one
                ' child opens that child directly, with no flyout. Any other item opens a flyout
                ' of its children.
                If Item IsNot Nothing Then
                    CurrentSelectedMainMenuItem = Item
                    If CurrentSelectedMainMenuItem.ItemType = MenuCommandType.TaskMenu Then
                        DisplayTaskMenu()
                    ElseIf CurrentSelectedMainMenuItem.ChildItems.Count = 1 Then
                        ' When the container's UpdateRequired is False, nothing is opened, though
                        ' the item stays selected.
                        If Not CollectionDisplayContainerViewModel.UpdateRequired Then
                            Exit Sub
                        End If
                        CollectionDisplayContainerViewModel.EndSession()
                        SelectedMenuItem = CurrentSelectedMainMenuItem.ChildItems(0)
                        ' A single child can be a record card or a dashboard; any other type
                        ' reaches Debugger.Break, and nothing is shown.
                        Select Case SelectedMenuItem.ItemType
                            Case MenuCommandType.RecordCard
                                EnsembleViewModel.TasksViewModel.ClearCurrentTaskType()
                                DisplayRecordCardView()
                            Case MenuCommandType.Dashboard
                                EnsembleViewModel.TasksViewModel.ClearCurrentTaskType()
                                DisplayDashboardView()
                            Case Else
                                Debugger.Break()
                        End Select
                    Else
                        ' A flyout is built once per key and cached in SubMenuItems, and later
                        ' opens reuse it. When SubMenuItems is Nothing, no flyout is built.
                        If SubMenuItems IsNot Nothing AndAlso Not SubMenuItems.ContainsKey(CurrentSelectedMainMenuItem.ItemKey) Then
                            'Build the sub menu for the selected item
                            Dim MenuItems As New ObservableCollection(Of ToolBarItem)
                            Dim pi As New TortenixIcons
                            ' The loop reuses the outer Item variable, so after this point Item no
                            ' longer holds the top-level entry. Groups always pass this test and
                            ' are filtered by their children below; other items need both menu
                            ' access and a licence.
                            For Each Item In CurrentSelectedMainMenuItem.ChildItems
                                If Item.ItemType = MenuCommandType.Group OrElse (MenuManager.CanAccess(Item) AndAlso CheckLicenseExists(Item)) Then
                                    If Item.ItemType = MenuCommandType.Group Then
                                        Dim GroupItem As New ToolBarItem With {.ToolBarItemKey = Item.ItemKey,
                                                                               .ToolBarDsc = language.GetLanguageString("Menu_" & Item.ItemKey, Item.FullDesc),
                                                                               .ButtonPath = pi.GetIconPath(Item.ItemIconName),
                                                                               .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.GroupToolBarButton,
                                                                               .ToolBarToolTip = language.GetLanguageString("ContainsSettings_ToolTip", "Contains settings relating to ") & language.GetLanguageString("Menu_" & Item.ItemKey, Item.ItemName),
                                                                               .ToolBarItemVisibleAction = Nothing,
                                                                               .MenuBarButtonCommand = MenuBarButtonCommand}
                                        ' Group children are listed in ItemName order. Each needs
                                        ' access, a licence and, for the keys below, the matching
                                        ' configuration switch.
                                        For Each ChildItem As MenuItem In Item.ChildItems.OrderBy(Function(x) x.ItemName)
                                            If MenuManager.CanAccess(ChildItem) AndAlso CheckLicenseExists(ChildItem) Then
                                                Dim ShowItem As Boolean = True
                                                ' Optional tables are hidden when the configuration
                                                ' turns them off, and keys not listed are always
                                                ' shown. UserGroup, Genre, ActivityGroup, Activity
                                                ' and Subject all share UseGroups. PayScale shares a
                                                ' switch with TeacherContract, and LocalAuthority
                                                ' shares one with Ward.
                                                Select Case ChildItem.ItemKey
                                                    Case "Area"
                                                        ShowItem = EnsembleViewModel.CurrentConfiguration.UseArea
                                                    Case "Bursary"
                                                        ShowItem = EnsembleViewModel.CurrentConfiguration.UseBursary
                                                    Case "Department"
                                                        ShowItem = EnsembleViewModel.CurrentConfiguration.UseDepartment
                                                    Case "EthnicGroup"
                                                        ShowItem = EnsembleViewModel.CurrentConfiguration.UseEthnicGroups
                                                    Case "Faculty"
                                                        ShowItem = EnsembleViewModel.CurrentConfiguration.UseFaculty
                                                    Case "UserGroup"
                                                        ShowItem = EnsembleViewModel.CurrentConfiguration.UseGroups
                                                    Case "Genre"
                                                        ShowItem = EnsembleViewModel.CurrentConfiguration.UseGroups
                                                    Case "ActivityGroup"
                                                        ShowItem = EnsembleViewModel.CurrentConfiguration.UseGroups
                                                    Case "Activity"
                                                        ShowItem = EnsembleViewModel.CurrentConfiguration.UseGroups
                                                    Case "Subject"
                                                        ShowItem = EnsembleViewModel.CurrentConfiguration.UseGroups
                                                    Case "PayScale"
                                                        ShowItem = EnsembleViewModel.CurrentConfiguration.UseTeacherContracts
                                                    Case "TeacherContract"
                                                        ShowItem = EnsembleViewModel.CurrentConfiguration.UseTeacherContracts
                                                    Case "LocalAuthority"
                                                        ShowItem = EnsembleViewModel.CurrentConfiguration.UseLocalAuthority
                                                    Case "Ward"
                                                        ShowItem = EnsembleViewModel.CurrentConfiguration.UseLocalAuthority
                                                    Case "ExamBoard"
                                                        ShowItem = EnsembleViewModel.CurrentConfiguration.UsePupilExams
                                                End Select
                                                If ShowItem Then
                                                    GroupItem.ChildToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = ChildItem.ItemKey,
                                                                                                          .ToolBarDsc = language.GetLanguageString("Menu_" & ChildItem.ItemKey, ChildItem.FullDesc),
                                                                                                          .ButtonPath = pi.GetIconPath(ChildItem.ItemIconName),
                                                                                                          .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.TaskToolBarButton,
                                                                                                          .ToolBarToolTip = language.GetLanguageString("ClicktoOpen_ToolTip", "Click to open ") & language.GetLanguageString("Menu_" & ChildItem.ItemKey, ChildItem.ItemName),
                                                                                                          .ToolBarItemVisibleAction = Nothing})
                                                End If
                                            End If
                                        Next
                                        ' A group with no visible children is left out entirely,
                                        ' so a flyout never shows an empty group.
                                        If GroupItem.ChildToolBarItems.Count > 0 Then
                                            MenuItems.Add(GroupItem)
                                        End If
                                    Else
                                        MenuItems.Add(New ToolBarItem With {.ToolBarItemKey = Item.ItemKey,
                                                                            .ToolBarDsc = language.GetLanguageString("Menu_" & Item.ItemKey, Item.FullDesc),
                                                                            .ButtonPath = pi.GetIconPath(Item.ItemIconName),
                                                                            .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.TaskToolBarButton,
                                                                            .ToolBarToolTip = language.GetLanguageString("ClicktoOpen_ToolTip", "Click to open ") & language.GetLanguageString("Menu_" & Item.ItemKey, Item.ItemName),
                                                                            .ToolBarItemVisibleAction = Nothing})
                                    End If
                                End If
                            Next
                            ' Added only once per key; the ContainsKey check above keeps later
                            ' opens from adding a duplicate key.
                            SubMenuItems.Add(CurrentSelectedMainMenuItem.ItemKey, MenuItems)
                        End If

                        ' Wide items ask for the wide expand action, and all others for the normal
                        ' one.
                        If CurrentSelectedMainMenuItem.ItemSize = TortenixCoreEnums.MenuSizeEnum.Wide Then
                            HamburgerMenuGridAction = "ExpandWideItemMenuGrid"
                        Else
                            HamburgerMenuGridAction = "ExpandItemMenuGrid"
                        End If
                        ' Announced only now, after the dictionary holds the entry, because
                        ' reading CurrentMenuSubItems needs the key to exist.
                        RaisePropertyChanged("CurrentMenuSubItems")
                    End If
                Else
                    ' A flyout entry is acted on only while a top-level item is still selected;
                    ' the fast collapse above does not clear that selection.
                    If CurrentSelectedMainMenuItem IsNot Nothing Then
                        EnsembleViewModel.TasksViewModel.ClearCurrentTaskType()
                        Select Case CurrentSelectedMainMenuItem.ItemKey
                            Case Else
                                ' The same UpdateRequired gate as the single-child path. Then the
                                ' previous session ends, and the entry is found anywhere in the
                                ' menu tree by its key.
                                If Not CollectionDisplayContainerViewModel.UpdateRequired Then
                                    Exit Sub
                                End If
                                CollectionDisplayContainerViewModel.EndSession()
                                SelectedMenuItem = MenuManager.GetMenuItem(CStr(Param))
                                ' The entry's ItemType picks the Display method; an unknown type
                                ' reaches Debugger.Break, and nothing is shown.
                                Select Case SelectedMenuItem.ItemType
                                    Case MenuCommandType.RecordCard
                                        DisplayRecordCardView()
                                    Case MenuCommandType.Report
                                        DisplayReportView()
                                    Case MenuCommandType.Utility
                                        DisplayUtilityView()
                                    Case MenuCommandType.Task
                                        DisplayTaskView()
                                    Case MenuCommandType.Assistance
                                        DisplayAssistanceView()
                                    Case MenuCommandType.SingleRecordCard
                                        DisplaySingleRecordCardView()
                                    Case Else
                                        Debugger.Break()
                                End Select
                        End Select
                    End If
                End If
        End Select

    End Sub

    Private Sub DisplayRecordCardView()

        Try
            ' Choosing the card already shown in RecordCardDataDisplay does nothing, so a repeat
            ' press keeps the current data.
            If CollectionDisplayContainerViewModel.MenuItem IsNot Nothing AndAlso CollectionDisplayContainerViewModel.MenuItem.ItemKey = SelectedMenuItem.ItemKey AndAlso DisplayMode = DisplayModeEnum.RecordCardDataDisplay Then
                Exit Sub
            End If

            'Load the main R/C View

            Dim LKViewModelType As Type = Assembly.GetType("Tortenix.ViewModels.LK" & SelectedMenuItem.ItemKey & "ViewModelCollection")
            ' Types are found by name in this assembly. For ItemKey "Area", the lookup collection
            ' is Tortenix.ViewModels.LKAreaViewModelCollection and the record card is
            ' Tortenix.ViewModels.AreaViewModel. Assembly.GetType returns Nothing when the name is
            ' not found.
            If LKViewModelType Is Nothing Then
                ' A missing lookup type is reported rather than thrown, and the console keeps
                ' whatever it was showing.
                DisplayErrorMessage("Load Lookup View Model", "Lookup View Model for " & SelectedMenuItem.ItemKey & " not defined")
                Exit Sub
            End If

            ' CreateInstance needs a public parameterless constructor. The result is converted to
            ' LKBaseViewModelCollection; a type that is not one throws, and the outer Catch
            ' reports it.
            Dim LookupViewModel As LKBaseViewModelCollection = Activator.CreateInstance(LKViewModelType)
            If LookupViewModel Is Nothing Then
                DisplayErrorMessage("Load Lookup View Model", "Lookup View Model for " & SelectedMenuItem.ItemKey & " not implemented yet or cannot be displayed due to the error")
                Exit Sub
            End If

            ' The lookup and the container are linked both ways before the view loads. The lookup
            ' can then reach the container, and the container's lookup list (refreshed by
            ' ShowArchive) is the new one.
            LookupViewModel.MenuItem = SelectedMenuItem
            LookupViewModel.CollectionDisplayContainerViewModel = CollectionDisplayContainerViewModel
            CollectionDisplayContainerViewModel.LKViewModelCollection = LookupViewModel
            CollectionDisplayContainerViewModel.MenuItem = SelectedMenuItem
            ' LKDisplayView is assigned even when the loader returns Nothing, so a failed load
            ' also clears the previous lookup view.
            LKDisplayView = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemLKView(SelectedMenuItem.ItemKey)

            If LKDisplayView Is Nothing Then
                DisplayErrorMessage("Load Lookup View ", "Lookup View for " & SelectedMenuItem.ItemKey & " not implemented yet or cannot be displayed due to the error")
                Exit Sub
            End If
            LKDisplayView.DataContext = LookupViewModel

            ' If no record card type has the expected name, GetType returns Nothing and
            ' CreateInstance throws; the Catch below reports this as a load error.
            Dim R As IRecordCardBaseViewModel = Activator.CreateInstance(Assembly.GetType("Tortenix.ViewModels." & SelectedMenuItem.ItemKey & "ViewModel"))

            'Store the initial menu position

            R.DefineInitialMenu(SelectedMenuItem)
            ' Initialised as a chosen row's card is (CollectionDisplayContainerViewModel.SelectRecordCardAsync),
            ' as its toolbar's Add and the card's own tools use its dependants at once.
            R.ParentContainerViewModel = CollectionDisplayContainerViewModel
            R.DefineDependantViewModels()
            R.InitialiseViewModel()

            Dim v As Object = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemRecordCardView(SelectedMenuItem.ItemKey)

            If v Is Nothing Then
                DisplayErrorMessage("Load View ", "View for " & SelectedMenuItem.ItemKey & " not implemented yet or cannot be displayed due to the error")
                Exit Sub
            End If

            ' The panel collection is cleared first, so the new card is the only panel and index 0
            ' selects it.
            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.Clear()
            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.AddPanel(v, R)
            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.SelectedPanel = 0

            'Fire off the data load

            Task.Run(Async Function()
                         ' Runs on the thread pool and is not awaited. The mode switches to
                         ' RecordCardDataDisplay only after the lookup items have loaded, and it
                         ' does so from a pool thread. Exceptions inside this task are not caught
                         ' by the surrounding Try.
                         Await LookupViewModel.InitialLoadLookupItemsAsync()
                         DisplayMode = DisplayModeEnum.RecordCardDataDisplay
                         ' Help popups are enabled last, once the data and mode are in place.
                         DirectCast(LookupViewModel, IHelpPopup).HelpPopupEnabled = True
                     End Function).ConfigureAwait(False)

        Catch ex As Exception
            DisplayErrorMessage("Load View", "View for " & SelectedMenuItem.ItemKey & " not implemented yet or cannot be displayed due to the error - " & ex.Message)
        End Try

    End Sub

    Private Sub DisplaySingleRecordCardView()
        Try
            ' The same repeat-press rule as DisplayRecordCardView, applied to
            ' SingleCardDataDisplay.
            If CollectionDisplayContainerViewModel.MenuItem IsNot Nothing AndAlso CollectionDisplayContainerViewModel.MenuItem.ItemKey = SelectedMenuItem.ItemKey AndAlso DisplayMode = DisplayModeEnum.SingleCardDataDisplay Then
                Exit Sub
            End If

            'Load the main R/C View

            Dim LKViewModelType As Type = Assembly.GetType("Tortenix.ViewModels.LK" & SelectedMenuItem.ItemKey & "ViewModelCollection")
            If LKViewModelType Is Nothing Then
                DisplayErrorMessage("Load Lookup View Model", "Lookup View Model for " & SelectedMenuItem.ItemKey & " not defined")
                Exit Sub
            End If

            Dim LookupViewModel As LKBaseViewModelCollection = Activator.CreateInstance(LKViewModelType)
            If LookupViewModel Is Nothing Then
                DisplayErrorMessage("Load Lookup View Model", "Lookup View Model for " & SelectedMenuItem.ItemKey & " not implemented yet or cannot be displayed due to the error")
                Exit Sub
            End If
            LookupViewModel.MenuItem = SelectedMenuItem
            LookupViewModel.CollectionDisplayContainerViewModel = CollectionDisplayContainerViewModel
            CollectionDisplayContainerViewModel.LKViewModelCollection = LookupViewModel
            CollectionDisplayContainerViewModel.MenuItem = SelectedMenuItem

            ' Unlike the record card path, the card is only created here, and no lookup view is
            ' loaded. Once the lookup items have loaded, the mode switches first and the
            ' container's SelectRecordCard(False) is then awaited.
            Dim R As IRecordCardBaseViewModel = Activator.CreateInstance(Assembly.GetType("Tortenix.ViewModels." & SelectedMenuItem.ItemKey & "ViewModel"))
            Dim v As Object = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemRecordCardView(SelectedMenuItem.ItemKey)
            If v Is Nothing Then
                DisplayErrorMessage("Load View ", "View for " & SelectedMenuItem.ItemKey & " not implemented yet or cannot be displayed due to the error")
                Exit Sub
            End If
            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.Clear()
            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.AddPanel(v, R)
            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.SelectedPanel = 0

            'Fire off the data load
            Task.Run(Async Function()
                         Await LookupViewModel.InitialLoadLookupItemsAsync()
                         DisplayMode = DisplayModeEnum.SingleCardDataDisplay
                         Await CollectionDisplayContainerViewModel.SelectRecordCard(False)
                         DirectCast(LookupViewModel, IHelpPopup).HelpPopupEnabled = True
                     End Function).ConfigureAwait(False)

        Catch ex As Exception
            DisplayErrorMessage("Load View", "View for " & SelectedMenuItem.ItemKey & " not implemented yet or cannot be displayed due to the error - " & ex.Message)
        Finally
            ' Finally runs on every exit, including the early Exit Sub returns and caught errors,
            ' so a session is started even when nothing was loaded.
            CollectionDisplayContainerViewModel.StartSession()
        End Try
    End Sub

    Private Sub DisplayUtilityView()

        Try
            ' A utility needs no lookup; its view model and view are found by the same naming rule
            ' as a record card.
            Dim U As IUtilityViewModel = Activator.CreateInstance(Assembly.GetType("Tortenix.ViewModels." & SelectedMenuItem.ItemKey & "ViewModel"))
            Dim v As Object = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemRecordCardView(SelectedMenuItem.ItemKey)

            If v Is Nothing Then
                DisplayErrorMessage("Load View ", "View for " & SelectedMenuItem.ItemKey & " not implemented yet or cannot be displayed due to the error")
                Exit Sub
            End If

            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.Clear()
            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.AddPanel(v, U)
            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.SelectedPanel = 0
            ' The mode switches at once, since nothing loads in the background. The session starts
            ' after the container's MenuItem points at the utility.
            DisplayMode = DisplayModeEnum.UtilityDisplay
            U.MenuItem = SelectedMenuItem
            'Set the navigation to the utility view
            CollectionDisplayContainerViewModel.MenuItem = SelectedMenuItem
            CollectionDisplayContainerViewModel.StartSession()

        Catch ex As Exception
            DisplayErrorMessage("Load View", "View for " & SelectedMenuItem.ItemKey & " not implemented yet or cannot be displayed due to the error - " & ex.Message)
        End Try
    End Sub

    Private Sub DisplayAssistanceView()

        Try
            ' Always the support-issue list in the fixed "Assistance" list view, independent of
            ' SelectedMenuItem.
            Dim I As New IssueViewModelCollection(TortenixEnums.OperationModeEnum.SupportIssue)

            Dim V As Object = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemListView("Assistance")

            If V Is Nothing Then
                DisplayErrorMessage("Load View ", "View for Assistance not implemented yet or cannot be displayed due to the error")
                Exit Sub
            End If

            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.Clear()
            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.AddPanel(V, I)
            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.SelectedPanel = 0
            DisplayMode = DisplayModeEnum.ListDisplay

        Catch ex As Exception
            DisplayErrorMessage("Load View", "View for " & SelectedMenuItem.ItemKey & " not implemented yet or cannot be displayed due to the error - " & ex.Message)
        End Try

    End Sub


    Private Sub DisplayTaskMenu()
        ' The cached task flyout is dropped each time so the counts are rebuilt from the current
        ' task lists.
        SubMenuItems.Remove(CurrentSelectedMainMenuItem.ItemKey)

        DisplayMode = DisplayModeEnum.TaskDisplay

        ' With no task types, the mode still becomes TaskDisplay, but no flyout entry is added or
        ' expanded.
        If EnsembleViewModel.TasksViewModel.CommonTaskViewModelCollectionList.Count > 0 Then
            'Add the tasks to the menu list
            Dim MenuItems As New ObservableCollection(Of ToolBarItem)
            Dim pi As New TortenixIcons
            For Each CTVMC In EnsembleViewModel.TasksViewModel.CommonTaskViewModelCollectionList
                ' Each task type becomes a button keyed by its TaskType, with its task count shown
                ' on the button; translations use "Task_" plus the type.
                MenuItems.Add(New ToolBarItem With {.ToolBarItemKey = CTVMC.TaskType,
                                                    .ToolBarDsc = language.GetLanguageString("Task_" & CTVMC.TaskType, CTVMC.TaskTypeDescription),
                                                    .ButtonPath = pi.GetIconPath(CTVMC.TaskType),
                                                    .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.TaskToolBarButton,
                                                    .ToolBarToolTip = "Click to open " & CTVMC.TaskTypeDescription,
                                                    .ToolBarItemVisibleAction = Nothing,
                                                    .ButtonCountInfo = CStr(CTVMC.TaskCount)})
            Next
            SubMenuItems.Add(CurrentSelectedMainMenuItem.ItemKey, MenuItems)
            HamburgerMenuGridAction = "ExpandItemMenuGrid"
            RaisePropertyChanged("CurrentMenuSubItems")
        End If

    End Sub

    Private Sub DisplayTaskView()
        Try
            ' The previous task item view is cleared before the task type is selected.
            EnsembleViewModel.TasksViewModel.TaskItemView = Nothing

            EnsembleViewModel.TasksViewModel.SelectCurrentTaskType(SelectedMenuItem.ItemKey)


            'Load the main LK View
            LKDisplayView = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemLKView(SelectedMenuItem.ItemKey)

            If LKDisplayView Is Nothing Then
                DisplayErrorMessage("Load Lookup View ", "Lookup View for " & SelectedMenuItem.ItemKey & " not implemented yet or cannot be displayed due to the error")
                Exit Sub
            End If
            ' The lookup view is bound to the task collection chosen by SelectCurrentTaskType
            ' above, so that call must come first.
            LKDisplayView.DataContext = EnsembleViewModel.TasksViewModel.SelectedCommonTaskViewModelCollection


            'Load the main view

            Dim V As Object = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetCoreView("TaskContainerView", EnsembleViewModel.TasksViewModel)

            ' The main view is the shared "TaskContainerView" bound to TasksViewModel, used for
            ' every task type.
            If V Is Nothing Then
                DisplayErrorMessage("Load View ", "Task Container View not found")
                Exit Sub
            End If

            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.Clear()
            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.AddPanel(V, EnsembleViewModel.TasksViewModel)
            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.SelectedPanel = 0
            DisplayMode = DisplayModeEnum.TaskDisplay
        Catch ex As Exception
            DisplayErrorMessage("Load View", "View for " & SelectedMenuItem.ItemKey & " not implemented yet or cannot be displayed due to the error - " & ex.Message)
        End Try
    End Sub


    Private Sub DisplayDashboardView()

        Try
            ' A new dashboard parts collection and view are built on every press.
            Dim D As New DashboardPartViewModelCollection
            Dim V As IContentContainerView = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetView("ucDashboardView", D)
            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.Clear()
            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.AddPanel(V, D)
            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.SelectedPanel = 0
            DisplayMode = DisplayModeEnum.DashboardDisplay
        Catch ex As Exception
            DisplayErrorMessage("Load View", "View for " & SelectedMenuItem.ItemKey & " not implemented yet or cannot be displayed due to the error - " & ex.Message)
        End Try

    End Sub


    Private Sub DisplayReportView()

        Try
            ' Report view model and view follow the same naming rule. Only a missing view is
            ' checked; a missing view model type makes CreateInstance throw into the Catch.
            Dim R As IReportBaseViewModel = Activator.CreateInstance(Assembly.GetType("Tortenix.ViewModels." & SelectedMenuItem.ItemKey & "ViewModel"))
            Dim V As Object = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemReportView(SelectedMenuItem.ItemKey)
            If V Is Nothing Then
                DisplayErrorMessage("Load View ", "View for " & SelectedMenuItem.ItemKey & " not implemented yet or cannot be displayed due to the error")
                Exit Sub
            End If
            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.Clear()
            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.AddPanel(V, R)
            CollectionDisplayContainerViewModel.DisplayPanelCollectionViewModel.SelectedPanel = 0
            DisplayMode = DisplayModeEnum.ReportDisplay

        Catch ex As Exception
            DisplayErrorMessage("Load View", "View for " & SelectedMenuItem.ItemKey & " not implemented yet or cannot be displayed due to the error - " & ex.Message)
        End Try

    End Sub

    Private Sub ClearPin()

        ' Each assignment goes through its setter, which moves focus and recomputes the confirm
        ' flags, so which box ends up focused depends on which boxes held a value.
        PIN_1a = ""
        PIN_2a = ""
        PIN_3a = ""
        PIN_4a = ""
        PIN_1b = ""
        PIN_2b = ""
        PIN_3b = ""
        PIN_4b = ""

    End Sub

    Private Sub ClearPinFocus()

        ' Besides clearing focus, this recomputes the confirm state from the stored values. While
        ' a PIN is being set, the confirm button needs all four 'a' boxes filled and each equal to
        ' its 'b' box; PIN_Mismatch is set only when all eight are filled and differ. So 1,2,3,4
        ' against 1,2,3,5 hides confirm and flags a mismatch, while 1,2,3,4 against 1,2,3 with the
        ' last box empty hides confirm with no mismatch.
        If DisplayMode = DisplayModeEnum.SetPinDisplay Then
            If PIN_1a <> "" AndAlso PIN_2a <> "" AndAlso PIN_3a <> "" AndAlso PIN_4a <> "" AndAlso
                    PIN_1a = PIN_1b AndAlso PIN_2a = PIN_2b AndAlso PIN_3a = PIN_3b AndAlso PIN_4a = PIN_4b Then
                PinConfirmVisible = True
                PIN_Mismatch = False
            Else
                PinConfirmVisible = False
                If PIN_1a <> "" AndAlso PIN_2a <> "" AndAlso PIN_3a <> "" AndAlso PIN_4a <> "" AndAlso PIN_1b <> "" AndAlso PIN_2b <> "" AndAlso PIN_3b <> "" AndAlso PIN_4b <> "" Then
                    PIN_Mismatch = True
                Else
                    PIN_Mismatch = False
                End If
            End If
        Else
            ' Entering a PIN to work offline needs only the four 'a' boxes filled.
            If PIN_1a <> "" AndAlso PIN_2a <> "" AndAlso PIN_3a <> "" AndAlso PIN_4a <> "" Then
                PinConfirmVisible = True
            Else
                PinConfirmVisible = False
            End If
        End If


        ' Every flag is cleared so callers can then set exactly one box as focused, or none.
        PIN_1a_IsFocused = False
        PIN_2a_IsFocused = False
        PIN_3a_IsFocused = False
        PIN_4a_IsFocused = False
        PIN_1b_IsFocused = False
        PIN_2b_IsFocused = False
        PIN_3b_IsFocused = False
        PIN_4b_IsFocused = False
        ConfirmPin_IsFocused = False

    End Sub

    Private Function CheckLicenseExists(MenuItem As MenuItem) As Boolean
        Dim existList As Boolean = False

        ' An item with no licence text is always allowed. Otherwise the text is lower-cased and
        ' split on commas. The item is allowed as soon as any keyword matches a product licence
        ' with the listed product ID and at least one licence.
        If MenuItem.ItemLicence = "" Then
            existList = True
        Else
            'Split the Item Licence string on the ,
            Dim MenuItemSplit() As String = MenuItem.ItemLicence.ToLower.Split(","c)

            ' Keywords are compared as split, without trimming: "Tuition,Group" gives "tuition"
            ' and "group", but "tuition, group" gives " group", which matches no case. Unknown
            ' keywords grant nothing, and CurrentCustomer must be loaded.
            For Each LicenceItem In MenuItemSplit
                Select Case LicenceItem
                    Case "tuition"
                        If EnsembleViewModel.CurrentCustomer.ProductLicenceModels.Exists(Function(x) x.ProductIDStr = "27BF9EFB-D40E-4817-90DF-2D18B7548BAE" And x.NoOfLicences > 0) Then
                            existList = True
                            Exit For
                        End If
                    Case "resource"
                        If EnsembleViewModel.CurrentCustomer.ProductLicenceModels.Exists(Function(x) x.ProductIDStr = "99520DFC-36E7-46E8-996C-A1D6418BF919" And x.NoOfLicences > 0) Then
                            existList = True
                            Exit For
                        End If
                    Case "group"
                        If EnsembleViewModel.CurrentCustomer.ProductLicenceModels.Exists(Function(x) x.ProductIDStr = "0446009A-372B-4F83-85F9-DA106E1B9586" And x.NoOfLicences > 0) Then
                            existList = True
                            Exit For
                        End If
                    Case "merit"
                        If EnsembleViewModel.CurrentCustomer.ProductLicenceModels.Exists(Function(x) x.ProductIDStr = "A580F276-B27B-4BF5-9E8B-2549D9527B76" And x.NoOfLicences > 0) Then
                            existList = True
                            Exit For
                        End If
                    Case "encore"
                        If EnsembleViewModel.CurrentCustomer.ProductLicenceModels.Exists(Function(x) x.ProductIDStr = "B85F7BAF-F2F5-47ED-A4DC-8DED51B7EB23" And x.NoOfLicences > 0) Then
                            existList = True
                            Exit For
                        End If
                    Case "audition"
                        If EnsembleViewModel.CurrentCustomer.ProductLicenceModels.Exists(Function(x) x.ProductIDStr = "0536AFDE-6745-4931-AF85-5B775965CE0E" And x.NoOfLicences > 0) Then
                            existList = True
                            Exit For
                        End If
                    Case "rapport"
                        If EnsembleViewModel.CurrentCustomer.ProductLicenceModels.Exists(Function(x) x.ProductIDStr = "451842AB-5991-4927-8B9D-2E4255A76B6A" And x.NoOfLicences > 0) Then
                            existList = True
                            Exit For
                        End If
                    Case "appraise"
                        If EnsembleViewModel.CurrentCustomer.ProductLicenceModels.Exists(Function(x) x.ProductIDStr = "0536AFDE-6745-4931-AF85-5B775965CE0E" And x.NoOfLicences > 0) Then
                            existList = True
                            Exit For
                        End If
                    Case "vision"
                        If EnsembleViewModel.CurrentCustomer.ProductLicenceModels.Exists(Function(x) x.ProductIDStr = "A2A365DA-7C7C-4E6F-AD31-94ACC360CEE4" And x.NoOfLicences > 0) Then
                            existList = True
                            Exit For
                        End If
                End Select
            Next
        End If

        Return existList
    End Function

#End Region

#Region "Notifications"

    Private m_NotificationCommand As Object
    ''' <summary>
    ''' Gets the Notification
    ''' </summary>
    Public ReadOnly Property NotificationCommand As Object
        Get
            ' Created once through the command factory and reused.
            If m_NotificationCommand Is Nothing Then
                Dim CommandFactory As ICommandFactory = DirectCast(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_NotificationCommand = CommandFactory.CreateCommandInstance(AddressOf NotificationCommandExecute, AddressOf NotificationCommandCanExecute)
            End If
            Return m_NotificationCommand
        End Get
    End Property

    Private Function NotificationCommandCanExecute(arg As Object) As Boolean
        Return True
    End Function

    Private Sub NotificationCommandExecute(Param As Object)
        Dim NotificatioToCLear As Guid
        ' The parameter must parse as a GUID; anything else is ignored. The matching notification
        ' is marked "C", which drops it from ListNotificationsUnchecked.
        If Guid.TryParse(CStr(Param), NotificatioToCLear) Then
            ListNotifications.Where(Function(X) X.Notification = NotificatioToCLear).FirstOrDefault.NotificationStatus = "C"c

            ' Clearing the last new notification hides the notification list, so the recount below
            ' shows zero rows.
            If ListNotificationsUnchecked.Count = 0 Then
                'Hide all the notifications
                ShowNotifications = False
            End If
            SetNoOfNotificationsToShow()
            RaisePropertyChanged("ListNotificationsUnchecked")
            RaisePropertyChanged("ShowIconNotifications")
        End If
    End Sub

    ''' <summary>
    ''' Adds a new notification
    ''' </summary>
    Public Sub AddNotification(ByVal NotificationType As TortenixCoreEnums.NotificationTypeEnum, ByVal Description As String, Optional DataObject As Object = Nothing)
        ' Each notification gets a new GUID (which NotificationCommandExecute uses to find it),
        ' the current time and the status "N".
        Dim CurrentNotification As New NotificationViewModel With
            {
                .Notification = Guid.NewGuid,
                .NotificationType = NotificationType,
                .NotificationDsc = Description,
                .NotificationDate = Date.Now,
                .NotificationStatus = "N"c,
                .DataObject = DataObject
            }

        ListNotifications.Add(CurrentNotification)

        ' The row count is recomputed only while the list is showing rows; when the list is
        ' hidden, the new item affects only the icon and the unchecked list.
        If NoOfNotificationsToShow > 0 Then
            SetNoOfNotificationsToShow()
        End If
        RaisePropertyChanged("ListNotificationsUnchecked")
        RaisePropertyChanged("ShowIconNotifications")

    End Sub

    Private Sub SetNoOfNotificationsToShow()
        If ShowNotifications Then
            ' At most three rows are shown, with a scroll bar beyond that. Two new notifications
            ' show two rows without a scroll bar; five show three rows with one. When the list is
            ' hidden, the count is zero.
            If ListNotificationsUnchecked.Count > 3 Then
                'Show just the first 3 notifications
                NoOfNotificationsToShow = 3
                ShowNotificationScrollBar = True
            Else
                NoOfNotificationsToShow = ListNotificationsUnchecked.Count
                ShowNotificationScrollBar = False
            End If
        Else
            NoOfNotificationsToShow = 0
            ShowNotificationScrollBar = False
        End If
    End Sub

#End Region

#Region "Help"

    Public Function GetHelpText(ControlName As String) As String Implements IHelpPopup.GetHelpText
        Return ""
    End Function

    Private m_HelpPopupEnabled As Boolean = False
    Public Property HelpPopupEnabled As Boolean Implements IHelpPopup.HelpPopupEnabled
        Get
            Return m_HelpPopupEnabled
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_HelpPopupEnabled, value) Then
                RaisePropertyChanged("HelpPopupEnabled")
            End If
        End Set
    End Property

#End Region

#Region "Menu Functions"

    ''' <summary>
    ''' The console window's width, set by its view whenever the window is sized. The panels that
    ''' show only on a wide screen (800 and over) read it.
    ''' </summary>
    Public Property ActualWidth As Double
        Get
            Return m_ActualWidth
        End Get
        Set(value As Double)
            ' Layout properties are re-announced only on a real width change; ActualWidth itself
            ' raises no notification.
            If ChangePropertyValue(m_ActualWidth, value) Then SizeChanged()
        End Set
    End Property
    Private m_ActualWidth As Double

    Protected Sub SizeChanged()
        ' Every property that reads ActualWidth is announced, and the current record card
        ' refreshes its toolbar.
        RaisePropertyChanged("LookupPanelVisible")
        RaisePropertyChanged("DataPanelVisible")
        RaisePropertyChanged("SplitterVisible")
        RaisePropertyChanged("LKWidth")
        RaisePropertyChanged("DataWidth")
        RaisePropertyChanged("ShowNewsPanel")
        RaisePropertyChanged("ShowWideScreenItems")
        RaisePropertyChanged("InTestModeWarningMessageVisible")
        If CollectionDisplayContainerViewModel IsNot Nothing AndAlso CollectionDisplayContainerViewModel.RecordCardViewModel IsNot Nothing Then
            CollectionDisplayContainerViewModel.RecordCardViewModel.RefreshToolBar()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Reads the current contact's ZendevioID when online, so it must run only once a contact is
    ''' signed in.
    ''' </summary>
    Public Async Function InitialiseConsoleViewModel() As Task(Of ServerReplyContext)

        ' Connection state is set up first. Its online check runs in the background and is not
        ' awaited, so the LiveConnection test below reads the value as it stands at this moment.
        SetConnectionDisplayState()

        RaisePropertyChanged("ConnectionID")

        Dim RC As New ServerReplyContext

        ' Offline, the database is not opened here. The console asks for the PIN, and the
        ' "ConfirmPin" command later validates it and calls DatabaseConnected.
        If BaseProxy.LiveConnection = False Then
            'Switch to Local connection
            EnsembleViewModel.ConsoleViewModel.DisplayMode = ConsoleViewModel.DisplayModeEnum.RequestPinDisplay
            ' RequestPinDisplay gets no focus from the DisplayMode setter, so the first box is
            ' focused here.
            PIN_1a_IsFocused = True
            Return RC
        End If

        RC = LocalDatabase.GetPIN(ZendevioContactViewModelCollection.CurrentListViewModel.ZendevioID)

        ' A failed PIN lookup is returned without opening the database.
        If RC.Success = False Then
            Return RC
        End If

        ' With no PIN text stored, the set-PIN screen is shown; either way, the database is then
        ' connected.
        If RC.ResultInformation = "" Then
            EnsembleViewModel.ConsoleViewModel.DisplayMode = ConsoleViewModel.DisplayModeEnum.SetPinDisplay
        Else
            EnsembleViewModel.ConsoleViewModel.DisplayMode = ConsoleViewModel.DisplayModeEnum.Home
        End If

        RC = Await DatabaseConnected()

        Return RC

    End Function

    ''' <summary>
    ''' Refreshes the connection details once the database is opened and starts the local database sync
    ''' </summary>
    Private Async Function DatabaseConnected() As Task(Of ServerReplyContext)

        ' Announces the configuration-based texts, applies the user's culture, marks the database
        ' open and starts the local sync. For a new local database, the post-open work waits until
        ' InitialCoreTableSyncComplete fires. That handler removes itself and then runs
        ' RunPostLocalDatabaseOpenFunctions, so in that case this method returns before the menus
        ' exist.
        Dim RC As New ServerReplyContext

        Try
            RaisePropertyChanged("CustomerName")
            RaisePropertyChanged("ConnectionID")
            RaisePropertyChanged("InTestModeWarningMessageVisible")

            RefreshCurrentUser()

            DatabaseIsOpen = True

            'Check whether the database has been synchronised for the logged in resource
            If LocalDatabase.IsNewDatabase Then
                'Add the Handler for when the Initial Core sync has completed
                AddHandler DatabaseManagerViewModel.InitialCoreTableSyncComplete, AddressOf InitialCoreTableSyncComplete
                ' The handler is attached before the sync starts, so completion cannot be raised
                ' before anything listens.
                FireOffLocalDatabaseSyncTask()
            Else
                'Database has been previously synced so start the main database reload
                FireOffLocalDatabaseSyncTask()
                ' For an existing database, the sync starts in the background and the post-open
                ' work runs at once, returning its result.
                RC = Await RunPostLocalDatabaseOpenFunctions()
            End If

        Catch ex As Exception
            ' Any exception is turned into a fatal error on the returned context instead of
            ' propagating.
            RC.SetFatalError("Initialise Console ViewModel", ex, "InitiaseViewModel")
        End Try

        Return RC

    End Function

    ''' <summary>
    ''' Following the initial Core table sync key Core Table's have been
    ''' loaded load the next set of Core Tables
    ''' </summary>
    Private Async Sub InitialCoreTableSyncComplete(ByVal sender As Object, ByVal e As EventArgs)

        'We have completed our intitial data sync of a new database, so we can remove our callback
        RemoveHandler DatabaseManagerViewModel.InitialCoreTableSyncComplete, AddressOf InitialCoreTableSyncComplete

        'and now load the rest of the data.
        Dim rc As ServerReplyContext = Await RunPostLocalDatabaseOpenFunctions()

    End Sub

    ''' <summary>
    ''' Loads parameters, then the menu, builds the menu lists, replaces the display container and
    ''' starts the task workers, in that order. Only a menu load failure stops it early.
    ''' </summary>
    Private Async Function RunPostLocalDatabaseOpenFunctions() As Task(Of ServerReplyContext)
        Dim RC As New ServerReplyContext

        'Load the core data loaded in to the app
        Dim Reply As ServerReplyContext = Await EnsembleParameterCache.LoadParameters

        ' A parameter load failure is shown to the user but does not stop the menu from loading.
        If Not Reply.Success Then
            DisplayErrorMessage("Creating Console - Load Parameters", Reply.ErrorContext)
        End If


        ' The menu definition is the embedded resource named after the assembly plus ".Menu.xml".
        Dim menuStream As Stream = Assembly.GetManifestResourceStream(Assembly.GetName.Name & ".Menu.xml")
        RC = MenuManager.LoadMenu(menuStream, Assembly)

        If RC.Success = False Then
            Return RC
        End If

        'Add the Help / Support menu item
        HamburgerHelpMenuItems = New ObservableCollection(Of ToolBarItem)
        ' The help list has a single Assistance button.
        HamburgerHelpMenuItems.Add(New ToolBarItem With {.ToolBarItemKey = "Assistance",
                                                         .ToolBarDsc = language.GetLanguageString("Menu_Assistance", "Assistance"),
                                                         .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.ToolBarButton,
                                                         .ToolBarToolTip = language.GetLanguageString("Assistance", "Click to get Assistance"),
                                                         .ToolBarItemVisibleAction = Nothing})

        ' A new dictionary and a new container replace any previous ones, so cached flyouts and
        ' old display panels are dropped each time a database opens.
        SubMenuItems = New Dictionary(Of String, ObservableCollection(Of ToolBarItem))
        CollectionDisplayContainerViewModel = New CollectionDisplayContainerViewModel With {
                .DisplayPanelCollectionViewModel = New DisplayPanelCollectionViewModel
            }
        ' An auto-property, so the console's centre panel learns of the new container from this.
        RaisePropertyChanged("CollectionDisplayContainerViewModel")

        Dim HamburgerMenuItems As New ObservableCollection(Of ToolBarItem)
        ' Top-level entries are ordered by ItemPosition, then by ItemName.
        For Each Item As MenuItem In MenuManager.MenuStack.ChildItems.OrderBy(Function(X) X.ItemPosition).ThenBy(Function(X) X.ItemName)
            If Item.IncludeInMenu Then
                ' The condition means: administrator, or the item has allowed children, or
                ' AlwaysDisplay is set. A non-administrator sees an item with no allowed children
                ' only when AlwaysDisplay is set.
                If Not (Not MenuManager.UserIsAnAdministrator AndAlso Not Item.IsFunctionHasAllowedChildren) OrElse Item.AlwaysDisplay Then
                    HamburgerMenuItems.Add(New ToolBarItem With {
                        .ToolBarItemKey = Item.ItemKey,
                        .ToolBarDsc = language.GetLanguageString("Menu_" & Item.ItemKey, Item.ItemName),
                        .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.ToolBarButton,
                        .ToolBarToolTip = language.GetLanguageString("ClicktoOpen_ToolTip", "Click to open ") & language.GetLanguageString("Menu_" & Item.ItemKey, Item.ItemName),
                        .ToolBarItemVisibleAction = Nothing
                    })
                End If
            End If
        Next
        ' The local variable has the same name as the property, so Me. is needed to assign the
        ' property. It is an auto-property, hence the explicit notifications.
        Me.HamburgerMenuItems = HamburgerMenuItems
        RaisePropertyChanged("HamburgerMenuItems")
        RaisePropertyChanged("HamburgerHelpMenuItems")

        ShowMenuItems = True

        'Load the tasks
        EnsembleViewModel.TasksViewModel = New TasksViewModel
        ' A new TasksViewModel is created and its worker tasks defined before FireOffUserTasks
        ' starts them.
        EnsembleViewModel.TasksViewModel.DefineWorkerTasks()


        'Start the user tasks running
        FireOffUserTasks()

        Return RC

    End Function

#Region "Set Connection State"
    ''' <summary>
    ''' Sets the Connection State
    ''' </summary>
    Private Sub SetConnectionDisplayState()
        ' Choosing to work offline forces LiveConnection to False and refreshes the toolbar at
        ' once, on the calling thread.
        If BaseProxy.WorkOffline Then
            ConnectionState = "Offline | "
            RaisePropertyChanged("WorkOffline")
            BaseProxy.LiveConnection = False
            BroadcastRefreshToolbar()
        Else
            'Test the connection
            Task.Run(Async Function()

                         ' Otherwise the connection is checked on the thread pool. WorkOffline and
                         ' the toolbar are refreshed from there once CheckConnection completes,
                         ' and the caller does not wait.
                         Dim ConnectionManagerProxy As New ConnectionManagerProxy
                         Await ConnectionManagerProxy.CheckConnection

                         RaisePropertyChanged("WorkOffline")
                         BroadcastRefreshToolbar()

                     End Function)
        End If
    End Sub
#End Region

End Class
