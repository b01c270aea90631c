' Holds the state and steps of a wizard that sets up and registers a new database. It supplies
' localised labels and a progress value derived from DisplayMode, and collects schools, teachers
' and ticked service types before creation. RegisterSchool and RegisterTeacher validate one entry,
' give it new Guids, append it to the shared Add lists and extend a comma-separated summary
' string. RegisterServiceTypes turns the tick-box flags into a fresh ServiceTypes list. The Add
' lists must be assigned before either Register function runs, because both call Find or Add on
' them. ThreadCnt and TablesToSync are only changed while holding ThreadLock.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DatabaseManagerViewModel
    Inherits BaseViewModel
    Implements IHelpPopup

#Region "Variables"
    ''' <summary>
    ''' Backing field for ShowSupportAction; the property assigns it directly, so bindings get no
    ''' change notification when it is replaced.
    ''' </summary>
    Private _ShowSupportAction As Action
    ''' <summary>
    ''' The entry models and Add lists below back plain properties that raise no PropertyChanged.
    ''' The lists start as Nothing here and must be assigned before RegisterSchool or
    ''' RegisterTeacher uses them.
    ''' </summary>
    Private _SchoolContactModel As ContactModel
    Private _SchoolModel As SchoolModel
    Private _AddSchoolList As List(Of SchoolModel)
    Private _AddSchoolContactList As List(Of ContactModel)
    Private _AddSchoolTypeList As List(Of SchoolTypeModel)
    Private _AddTeacherContactList As List(Of ContactModel)
    Private _AddTeacherList As List(Of TeacherModel)
    Private _TeacherModel As TeacherModel
    Private _TeacherContactModel As ContactModel
    Private _ServiceTypes As List(Of ServiceTypeModel)
#End Region

#Region "Properties"
    ''' <summary>
    ''' Puts a fixed marker before the localised text. Each label in this region passes a lookup key
    ''' and default English wording to XperiosLanguage.GetLanguageString.
    ''' </summary>
    Public ReadOnly Property ContractedDsc_Label As String
        Get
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
            ' The colon is added outside the lookup, so translated text does not need to include
            ' it.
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
            ' The product suffix is appended after the lookup, so it is the same whatever the
            ' language.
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
            Return XperiosLanguage.GetLanguageString("Open_Label", "Open")
        End Get
    End Property

    Public ReadOnly Property Cancel_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Cancel_Label", "Cancel")
        End Get
    End Property

    Public ReadOnly Property MenuBarButtonCommand As Object
        Get
            ' The command is built on first read only. Every later read returns the same cached
            ' instance, bound to MenuBarButtonCommandExecute and MenuBarButtonCommandCanExecute.
            If m_MenuBarButtonCommand Is Nothing Then
                ' The factory is resolved from the Bootstrapper container rather than created
                ' here.
                Dim CommandFactory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_MenuBarButtonCommand = CommandFactory.CreateCommandInstance(New Action(Of Object)(AddressOf MenuBarButtonCommandExecute), AddressOf MenuBarButtonCommandCanExecute)
            End If
            Return m_MenuBarButtonCommand
        End Get
    End Property

    Private Function MenuBarButtonCommandCanExecute() As Boolean
        ' Always True, so the bound button is never disabled by this command.
        Return True
    End Function

    Public Property ShowSupportAction As Action
        Get
            Return _ShowSupportAction
        End Get
        Set(value As Action)
            _ShowSupportAction = value
        End Set
    End Property

    Public Property Register_ConfigurationViewModel As ConfigurationViewModel
        Get
            Return m_Register_ConfigurationViewModel
        End Get
        Set(value As ConfigurationViewModel)
            ' PropertyChanged is raised only when ChangePropertyValue returns True for the new
            ' value; the same pattern is used by the other notifying setters in this file.
            If ChangePropertyValue(Of ConfigurationViewModel)(m_Register_ConfigurationViewModel, value) Then
                RaisePropertyChanged("Register_ConfigurationViewModel")
            End If
        End Set
    End Property

    Public Property Register_ContactViewModel As ContactViewModel
        Get
            Return m_Register_ContactViewModel
        End Get
        Set(value As ContactViewModel)
            If ChangePropertyValue(Of ContactViewModel)(m_Register_ContactViewModel, value) Then
                RaisePropertyChanged("Register_ContactViewModel")
            End If
        End Set
    End Property

    Public Property Register_ParameterPortalViewModel As ParameterPortalViewModel
        Get
            Return m_Register_ParameterPortalViewModel
        End Get
        Set(value As ParameterPortalViewModel)
            If ChangePropertyValue(Of ParameterPortalViewModel)(m_Register_ParameterPortalViewModel, value) Then
                RaisePropertyChanged("Register_ParameterPortalViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Adds AlterBy to the given collection's TaskCount (pass a negative value to decrement). It
    ''' then rebuilds the menu badges from the TaskCnt of every task type in DesktopTasksViewModel.
    ''' For example, types with TaskCnt 3 and 2 set the Tasks_Band badge to 5.
    ''' </summary>
    Public Sub AlterTaskCount(CurrentTaskViewModelCollection As TaskViewModelCollection, AlterBy As Integer)
        CurrentTaskViewModelCollection.TaskCount += AlterBy
        Dim TotalCount As Integer = 0

        ' The hamburger menu must hold an item keyed Tasks_Band, because BandItem is used at the
        ' end without a Nothing check.
        Dim BandItem As ToolBarItem = XperiosViewModel.ConsoleViewModel.HamburgerMenuItems.Where(Function(X As ToolBarItem) X.ToolBarItemKey = "Tasks_Band").FirstOrDefault
        For Each FirstSubItem As XperiosTaskType In XperiosViewModel.DesktopTasksViewModel.XperiosTaskTypesList
            TotalCount += FirstSubItem.TaskCnt
            Dim XperiosTaskType As XperiosTaskType = FirstSubItem
            ' Per-type sub item badges are updated only while Tasks_Band is the selected main menu
            ' item. Otherwise only the band total changes.
            If XperiosViewModel.ConsoleViewModel.CurrentSelectedMainMenuItem IsNot Nothing _
                    AndAlso XperiosViewModel.ConsoleViewModel.CurrentSelectedMainMenuItem.ItemKey = "Tasks_Band" Then  'Tasks_Band
                ' Sub items are matched to task types by key. A task type with no visible sub
                ' item is still counted in the total.
                Dim CurrentLateralItem As ToolBarItem = XperiosViewModel.ConsoleViewModel.CurrentMenuSubItems.Where(Function(X As ToolBarItem) X.ToolBarItemKey = XperiosTaskType.TaskType).FirstOrDefault
                If CurrentLateralItem IsNot Nothing Then
                    CurrentLateralItem.ButtonCountInfo = XperiosTaskType.TaskCnt
                End If
            End If
        Next

        ' The total covers every task type, including those whose sub item was not found or not
        ' updated.
        BandItem.ButtonCountInfo = TotalCount

    End Sub

#End Region

    ''' <summary>
    ''' Creates fresh edit-mode configuration and parameter view models over new empty models. Only
    ''' the configuration one receives LanguageID. Assigning through the properties raises
    ''' PropertyChanged, so bound views pick up the new instances. Register_ContactViewModel is not
    ''' set here.
    ''' </summary>
    Protected Sub InitialiseRegistration()
        Register_ConfigurationViewModel = New ConfigurationViewModel() With {
            .ItemModel = New ConfigurationModel,
            .ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode,
              .Language = LanguageID
                }

        Register_ParameterPortalViewModel = New ParameterPortalViewModel() With {
            .ItemModel = New ParameterPortalModel,
            .ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
                }
    End Sub

    Public Property ProgressBarValue As Integer
        Get
            ' The getter derives the percentage from the current DisplayMode stage and does not
            ' read m_ProgressBarValue. The stages map as follows: contact 16, parameters 33,
            ' schools 48, teachers 66, service types 83 and finish 100. Any other mode, including
            ' NotSet, gives 0.
            Select Case DisplayMode
                Case DisplayModeEnum.RegisterContact
                    Return 16
                Case DisplayModeEnum.RegisterParameters
                    Return 33
                Case DisplayModeEnum.RegisterSchools
                    Return 48
                Case DisplayModeEnum.RegisterServiceType
                    Return 83
                Case DisplayModeEnum.RegisterTeachers
                    Return 66
                Case DisplayModeEnum.RegisterFinish
                    Return 100
                Case Else
                    Return 0
            End Select
        End Get
        Set(value As Integer)
            If ChangePropertyValue(Of Integer)(m_ProgressBarValue, value) Then
                RaisePropertyChanged("ProgressBarValue")
            End If
        End Set
    End Property

    Public ReadOnly Property ProgressBar_Visible As Boolean
        Get
                ' The bar shows for every DisplayMode except NotSet, which is also the state where
                ' the value would be 0.
                Return DisplayMode <> DisplayModeEnum.NotSet
        End Get
    End Property
    Public Property SchoolPostCodeAreas As String
        Get
            Return m_SchoolPostCodeAreas
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_SchoolPostCodeAreas, value) Then
                RaisePropertyChanged("SchoolPostCodeAreas")
            End If
        End Set
    End Property
    Public ReadOnly Property SchoolPostCodesVisible As Boolean
        Get
            ' A constant, so the post code area input is always visible whatever the wizard state.
            Return True
        End Get
    End Property

    Public Property TeacherTemplateExported As String
        Get
            Return m_TeacherTemplateExported
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_TeacherTemplateExported, value) Then
                RaisePropertyChanged("TeacherTemplateExported")
            End If
        End Set
    End Property

    Public Property PupilTemplateExported As String
        Get
            Return m_PupilTemplateExported
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_PupilTemplateExported, value) Then
                RaisePropertyChanged("PupilTemplateExported")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike RegisterSchool and RegisterTeacher, which set each contact's Individual flag
    ''' directly, this property only stores and notifies the value.
    ''' </summary>
    Public Property Individual As Boolean
        Get
            Return m_Individual
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_Individual, value) Then
                RaisePropertyChanged("Individual")
            End If
        End Set
    End Property

    Public Property SchoolContactModel As ContactModel
        Get
            Return _SchoolContactModel
        End Get
        Set(value As ContactModel)
            _SchoolContactModel = value
        End Set
    End Property

    Public Property SchoolModel As SchoolModel
        Get
            Return _SchoolModel
        End Get
        Set(value As SchoolModel)
            _SchoolModel = value
        End Set
    End Property

    Public Property SchoolType As String
        Get
            Return m_SchoolType
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_SchoolType, value) Then
                RaisePropertyChanged("SchoolType")
            End If
        End Set
    End Property

    Public Property AddSchoolList As List(Of SchoolModel)
        Get
            Return _AddSchoolList
        End Get
        Set(value As List(Of SchoolModel))
            _AddSchoolList = value
        End Set
    End Property

    Public Property AddSchoolContactList As List(Of ContactModel)
        Get
            Return _AddSchoolContactList
        End Get
        Set(value As List(Of ContactModel))
            _AddSchoolContactList = value
        End Set
    End Property

    Public Property AddSchoolTypeList As List(Of SchoolTypeModel)
        Get
            Return _AddSchoolTypeList
        End Get
        Set(value As List(Of SchoolTypeModel))
            _AddSchoolTypeList = value
        End Set
    End Property

    Public Property AddedSchoolsText As String
        Get
            Return m_AddedSchoolsText
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_AddedSchoolsText, value) Then
                RaisePropertyChanged("AddedSchoolsText")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Validates one school entry, then appends it to AddSchoolList. On failure it shows a message
    ''' and returns False, and the lists and summary text are left unchanged.
    ''' </summary>
    Private Function RegisterSchool(AddSchoolModel As SchoolModel, AddSchoolContactModel As ContactModel, AddSchoolType As String) As Boolean
        Dim SchoolTypeDsc As String = AddSchoolType
        ' Email must not be Nothing, because Contains is called on it directly. The check only
        ' looks for '@' and '.' anywhere: "office@school" fails, while "a.b@c" passes.
        Dim ChkEmail As String = AddSchoolContactModel.Email
        If Not ChkEmail.Contains("@") OrElse Not ChkEmail.Contains(".") Then
            BaseViewModel.DisplayMessage("E-mail not valid", "E-mail address must contain '@' and '.'")
            Return False
        End If

        ' Rejects a DFENumber that already appears in AddSchoolList. For example, a second school
        ' with the same DFENumber is refused before any Guid is assigned.
        Dim DfeNumber As String = AddSchoolModel.DFENumber
        If AddSchoolList.Find(Function(S As SchoolModel) S.DFENumber = DfeNumber) IsNot Nothing Then
            BaseViewModel.DisplayMessage("Existing DFE Number found", "This DFE Number has already been added to a school you have imported.")
            Return False
        End If

        'Check for null field
        If SchoolContactModel.ContactName = "" OrElse SchoolModel.DFENumber = "" OrElse SchoolTypeDsc = "" OrElse SchoolContactModel.Email = "" OrElse SchoolContactModel.AddressLine1 = "" OrElse SchoolContactModel.Town = "" OrElse SchoolContactModel.PostCode = "" OrElse SchoolContactModel.LandLine1 = "" OrElse SchoolContactModel.PostCode = "" Then
            ' Empty required fields stop the registration before anything is assigned or added.
            BaseViewModel.DisplayMessage("Missing fields", "One or more required fields are missing. Please fill them in to continue.")
            Return False
        Else
            ' The same new Guid is used as both ContactID and SchoolID, tying the school to its
            ' contact record one to one. BillingMethod is always set to "I".
            Dim ContactID As Guid = Guid.NewGuid
            AddSchoolContactModel.Individual = False
            AddSchoolContactModel.ContactID = ContactID
            AddSchoolModel.SchoolID = ContactID
            AddSchoolModel.BillingMethod = "I"

            ' School types are matched on their description string with ordinary equality. A
            ' description not seen before creates a new SchoolTypeModel and adds it to
            ' AddSchoolTypeList. Two schools typed "Primary" therefore share one type Guid.
            Dim SchoolTypeModel As SchoolTypeModel = AddSchoolTypeList.Find(Function(S As SchoolTypeModel) S.SchoolTypeDsc = SchoolTypeDsc)
            ' This initial Guid is overwritten in both branches below.
            Dim SchoolTypeId As Guid = Guid.NewGuid
            If SchoolTypeModel Is Nothing Then
                SchoolTypeId = Guid.NewGuid
                Dim NewSchoolTypeModel As New SchoolTypeModel With {
                    .SchoolType = SchoolTypeId,
                    .SchoolTypeDsc = SchoolTypeDsc
                    }
                AddSchoolTypeList.Add(NewSchoolTypeModel)
            Else
                ' Reuses the Guid of the existing type, so every school with this description
                ' points at one SchoolTypeModel.
                SchoolTypeId = SchoolTypeModel.SchoolType
            End If

            AddSchoolModel.SchoolType = SchoolTypeId
            AddSchoolList.Add(AddSchoolModel)
            ' VB's = treats Nothing as equal to "", so an unset summary also takes this branch.
            ' Adding "A" then "B" gives "A, B".
            If AddedSchoolsText = "" Then
                AddedSchoolsText &= AddSchoolContactModel.ContactName
            Else
                AddedSchoolsText &= ", " & AddSchoolContactModel.ContactName
            End If
            ' The setter already raises PropertyChanged when the text changes; this raises it once
            ' more after the append.
            RaisePropertyChanged("AddedSchoolsText")
            Return True
        End If

    End Function

    Public Property AddTeacherContactList As List(Of ContactModel)
        Get
            Return _AddTeacherContactList
        End Get
        Set(value As List(Of ContactModel))
            _AddTeacherContactList = value
        End Set
    End Property

    Public Property AddTeacherList As List(Of TeacherModel)
        Get
            Return _AddTeacherList
        End Get
        Set(value As List(Of TeacherModel))
            _AddTeacherList = value
        End Set
    End Property

    Public Property TeacherModel As TeacherModel
        Get
            Return _TeacherModel
        End Get
        Set(value As TeacherModel)
            _TeacherModel = value
        End Set
    End Property

    Public Property TeacherContactModel As ContactModel
        Get
            Return _TeacherContactModel
        End Get
        Set(value As ContactModel)
            _TeacherContactModel = value
        End Set
    End Property

    Public Property TeacherContracted As String
        Get
            Return m_TeacherContracted
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_TeacherContracted, value) Then
                RaisePropertyChanged("TeacherContracted")
            End If
        End Set
    End Property

    Public Property AddedTeachersText As String
        Get
            Return m_AddedTeachersText
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_AddedTeachersText, value) Then
                RaisePropertyChanged("AddedTeachersText")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The parameters hide the TeacherModel and TeacherContactModel properties, so every check and
    ''' assignment here works on the objects passed in. On failure it shows a message, returns False
    ''' and adds nothing.
    ''' </summary>
    Private Function RegisterTeacher(TeacherContactModel As ContactModel, TeacherModel As TeacherModel) As Boolean
        Dim ChkEmail As String = TeacherContactModel.Email
        ' Uses the same '@' and '.' containment check as RegisterSchool, and Email must likewise
        ' not be Nothing.
        If Not ChkEmail.Contains("@") OrElse Not ChkEmail.Contains(".") Then
            BaseViewModel.DisplayMessage("E-mail not valid", "E-mail address must contain '@' and '.'")
            Return False
        End If

        'Check for null field
        If TeacherContactModel.FirstName = "" OrElse TeacherContactModel.LastName = "" OrElse TeacherContactModel.Email = "" OrElse TeacherModel.PayReference = "" Then
            BaseViewModel.DisplayMessage("Missing fields", "One or more required fields are missing. Please fill them in to continue.")
            Return False
        ElseIf TeacherContactModel.AddressLine1 = "" AndAlso TeacherContactModel.PostCode = "" AndAlso TeacherContactModel.LandLine1 = "" AndAlso TeacherContactModel.Mobile1 = "" Then
            BaseViewModel.DisplayMessage("Missing fields", "One of Address Line 1, Postcode, Landline and Mobile must be filled. Please fill one in to continue.")
            Return False
        End If
        ' Unlike schools, the contact and the teacher get two separate new Guids.
        Dim ContactID As Guid = Guid.NewGuid
        Dim TeacherID As Guid = Guid.NewGuid
        TeacherContactModel.ContactID = ContactID
        ' Teacher contacts are marked Individual = True, while school contacts get False.
        TeacherContactModel.Individual = True
        TeacherModel.TeacherID = TeacherID
        ' The contact and teacher are appended at the same time, so both lists keep matching
        ' positions as long as nothing else changes them.
        AddTeacherContactList.Add(TeacherContactModel)
        AddTeacherList.Add(TeacherModel)
        ' Builds the summary as "First Last" entries joined by ", ". As in RegisterSchool, Nothing
        ' counts as empty for the first entry.
        If AddedTeachersText = "" Then
            AddedTeachersText &= TeacherContactModel.FirstName & " " & TeacherContactModel.LastName
        Else
            AddedTeachersText &= ", " & TeacherContactModel.FirstName & " " & TeacherContactModel.LastName
        End If
        Return True
    End Function

    ''' <summary>
    ''' Each ...ST flag below is read by RegisterServiceTypes to decide which ServiceTypeModel
    ''' entries to create. AllTypes sets them all together.
    ''' </summary>
    Public Property CentreDirectST As Boolean
        Get
            Return m_CentreDirectST
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_CentreDirectST, value) Then
                RaisePropertyChanged("CentreDirectST")
            End If
        End Set
    End Property

    Public Property SchoolDirectST As Boolean
        Get
            Return m_SchoolDirectST
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_SchoolDirectST, value) Then
                RaisePropertyChanged("SchoolDirectST")
            End If
        End Set
    End Property

    Public Property GroupMembershipST As Boolean
        Get
            Return m_GroupMembershipST
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_GroupMembershipST, value) Then
                RaisePropertyChanged("GroupMembershipST")
            End If
        End Set
    End Property

    Public Property StudyST As Boolean
        Get
            Return m_StudyST
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_StudyST, value) Then
                RaisePropertyChanged("StudyST")
            End If
        End Set
    End Property

    Public Property HireResourceST As Boolean
        Get
            Return m_HireResourceST
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_HireResourceST, value) Then
                RaisePropertyChanged("HireResourceST")
            End If
        End Set
    End Property

    Public Property EventST As Boolean
        Get
            Return m_EventST
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_EventST, value) Then
                RaisePropertyChanged("EventST")
            End If
        End Set
    End Property

    Public Property AuditionST As Boolean
        Get
            Return m_AuditionST
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_AuditionST, value) Then
                RaisePropertyChanged("AuditionST")
            End If
        End Set
    End Property

    Public Property ExamSessionST As Boolean
        Get
            Return m_ExamSessionST
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_ExamSessionST, value) Then
                RaisePropertyChanged("ExamSessionST")
            End If
        End Set
    End Property

    Public Property PupilTuitionST As Boolean
        Get
            Return m_PupilTuitionST
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_PupilTuitionST, value) Then
                RaisePropertyChanged("PupilTuitionST")
            End If
        End Set
    End Property

    Public Property IndirectTuitionST As Boolean
        Get
            Return m_IndirectTuitionST
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_IndirectTuitionST, value) Then
                RaisePropertyChanged("IndirectTuitionST")
            End If
        End Set
    End Property

    Public Property AllTypes As Boolean
        Get
            Return m_AllTypes
        End Get
        Set(value As Boolean)
            ' Runs only when AllTypes actually changes, so setting it to its current value leaves
            ' flags that were ticked one by one alone. Unticking AllTypes clears every individual
            ' flag, including ones ticked separately before.
            If ChangePropertyValue(Of Boolean)(m_AllTypes, value) Then
                RaisePropertyChanged("AllTypes")
                ' Each flag setter notifies on its own change; the explicit RaisePropertyChanged
                ' calls below then notify all ten again, even flags that already had the new
                ' value.
                GroupMembershipST = value
                CentreDirectST = value
                SchoolDirectST = value
                StudyST = value
                HireResourceST = value
                IndirectTuitionST = value
                EventST = value
                AuditionST = value
                ExamSessionST = value
                PupilTuitionST = value
                RaisePropertyChanged("GroupMembershipST")
                RaisePropertyChanged("CentreDirectST")
                RaisePropertyChanged("SchoolDirectST")
                RaisePropertyChanged("StudyST")
                RaisePropertyChanged("HireResourceST")
                RaisePropertyChanged("IndirectTuitionST")
                RaisePropertyChanged("EventST")
                RaisePropertyChanged("AuditionST")
                RaisePropertyChanged("ExamSessionST")
                RaisePropertyChanged("PupilTuitionST")
            End If
        End Set
    End Property

    ''' <summary>
    ''' RegisterServiceTypes replaces this list as a whole rather than adding to it.
    ''' </summary>
    Public Property ServiceTypes As List(Of ServiceTypeModel)
        Get
            Return _ServiceTypes
        End Get
        Set(value As List(Of ServiceTypeModel))
            _ServiceTypes = value
        End Set
    End Property

    ''' <summary>
    ''' Copies an embedded resource into the "Xperios" application data folder, keeping ResourceName
    ''' as the file name. The demo flag is passed when DataMgrInstance is Demo. Returns True on
    ''' success. On any exception it shows an error and returns False.
    ''' </summary>
    Private Function SaveTemplateFile(ResourceName As String) As Boolean
        Try
            Dim CurrentAssembly As Assembly = System.Reflection.Assembly.GetExecutingAssembly
            ' Manifest resources are named "<assembly name>.<ResourceName>". If none matches,
            ' GetManifestResourceStream returns Nothing, CopyTo throws, and the Catch turns this
            ' into False.
            Using s As Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(CurrentAssembly.GetName.Name & "." & ResourceName)
                ' FileMode.Create overwrites any existing file of the same name.
                Using outStream As FileStream = New FileStream(Path.Combine(Bootstrapper.PlatformHelper.ApplicationDataFolder("Xperios", ProxyHelper.DataMgrInstance = DataEnums.DataMgrInstanceEnum.Demo), ResourceName), FileMode.Create, FileAccess.Write)
                    s.CopyTo(outStream)
                End Using
            End Using
            Return True
        Catch ex As Exception
            BaseViewModel.DisplayErrorMessage("Can't Create Template", ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a new list with one ServiceTypeModel per ticked flag, each with a fixed description
    ''' and category, in the fixed order below. For example, ticking GroupMembershipST and EventST
    ''' gives two entries, Group Membership then Events. Every call creates new Guids, so calling
    ''' twice gives different IDs for the same choices.
    ''' </summary>
    Private Sub RegisterServiceTypes()
        Dim ReturnValue As New List(Of ServiceTypeModel)
        'Add all services depending on what has been ticked
        If GroupMembershipST Then
            Dim NewServiceType As New ServiceTypeModel
            NewServiceType.ServiceType = Guid.NewGuid
            NewServiceType.ServiceTypeDsc = "Group Membership"
            NewServiceType.ServiceTypeCategory = TortenixCoreEnums.ServiceTypeEnum.GroupMembership
            ReturnValue.Add(NewServiceType)
        End If

        If CentreDirectST Then
            Dim NewServiceType As New ServiceTypeModel
            NewServiceType.ServiceType = Guid.NewGuid
            NewServiceType.ServiceTypeDsc = "Centre Direct Tuition"
            NewServiceType.ServiceTypeCategory = TortenixCoreEnums.ServiceTypeEnum.CentreTuition
            ReturnValue.Add(NewServiceType)
        End If

        If SchoolDirectST Then
            Dim NewServiceType As New ServiceTypeModel
            NewServiceType.ServiceType = Guid.NewGuid
            NewServiceType.ServiceTypeDsc = "School Direct Tuition"
            NewServiceType.ServiceTypeCategory = TortenixCoreEnums.ServiceTypeEnum.SchoolTuition
            ReturnValue.Add(NewServiceType)
        End If

        If StudyST Then
            Dim NewServiceType As New ServiceTypeModel
            NewServiceType.ServiceType = Guid.NewGuid
            NewServiceType.ServiceTypeDsc = "Study"
            NewServiceType.ServiceTypeCategory = TortenixCoreEnums.ServiceTypeEnum.Study
            ReturnValue.Add(NewServiceType)
        End If

        If HireResourceST Then
            Dim NewServiceType As New ServiceTypeModel
            NewServiceType.ServiceType = Guid.NewGuid
            NewServiceType.ServiceTypeDsc = "Resource Hire"
            NewServiceType.ServiceTypeCategory = TortenixCoreEnums.ServiceTypeEnum.Resources
            ReturnValue.Add(NewServiceType)
        End If

        If IndirectTuitionST Then
            Dim NewServiceType As New ServiceTypeModel
            NewServiceType.ServiceType = Guid.NewGuid
            NewServiceType.ServiceTypeDsc = "Indirect Tuition"
            NewServiceType.ServiceTypeCategory = TortenixCoreEnums.ServiceTypeEnum.IndirectTuition
            ReturnValue.Add(NewServiceType)
        End If

        If EventST Then
            Dim NewServiceType As New ServiceTypeModel
            NewServiceType.ServiceType = Guid.NewGuid
            NewServiceType.ServiceTypeDsc = "Events"
            NewServiceType.ServiceTypeCategory = TortenixCoreEnums.ServiceTypeEnum.EventDetails
            ReturnValue.Add(NewServiceType)
        End If

        If AuditionST Then
            Dim NewServiceType As New ServiceTypeModel
            NewServiceType.ServiceType = Guid.NewGuid
            NewServiceType.ServiceTypeDsc = "Auditions"
            NewServiceType.ServiceTypeCategory = TortenixCoreEnums.ServiceTypeEnum.Audition
            ReturnValue.Add(NewServiceType)
        End If

        If ExamSessionST Then
            Dim NewServiceType As New ServiceTypeModel
            NewServiceType.ServiceType = Guid.NewGuid
            NewServiceType.ServiceTypeDsc = "Exam Sessions"
            NewServiceType.ServiceTypeCategory = TortenixCoreEnums.ServiceTypeEnum.Examinations
            ReturnValue.Add(NewServiceType)
        End If

        ' No model is created for this flag, so with only PupilTuitionST ticked, ServiceTypes ends
        ' up empty.
        If PupilTuitionST Then

        End If

        ' Assigned through the property, which raises no change notification.
        ServiceTypes = ReturnValue

    End Sub

    ''' <summary>
    ''' Retries TryEnter with a 5 second timeout until ThreadLock is taken, so the call blocks until
    ''' the lock is free. It then decrements TablesToSync and ThreadCnt together. Finally releases
    ''' the lock only when it was actually taken.
    ''' </summary>
    Private Sub DecreaseThreadCnt()
        Dim TimeOut As TimeSpan = TimeSpan.FromMilliseconds(5000)
        Dim TakenLock As Boolean = False
        Do Until TakenLock
            Try
                Monitor.TryEnter(ThreadLock, TimeOut, TakenLock)
                If TakenLock Then
                    TablesToSync -= 1
                    ThreadCnt -= 1
                End If
            Finally
                If TakenLock Then
                    Monitor.Exit(ThreadLock)
                End If
            End Try
        Loop
    End Sub
    ''' <summary>
    ''' Uses the same retry-until-locked pattern, but increments only ThreadCnt. TablesToSync is
    ''' lowered by DecreaseThreadCnt and is not raised here.
    ''' </summary>
    Private Sub IncreaseThreadCnt()
        Dim TimeOut As TimeSpan = TimeSpan.FromMilliseconds(5000)
        Dim TakenLock As Boolean = False
        Do Until TakenLock
            Try
                Monitor.TryEnter(ThreadLock, TimeOut, TakenLock)
                If TakenLock Then
                    ThreadCnt += 1
                End If
            Finally
                If TakenLock Then
                    Monitor.Exit(ThreadLock)
                End If
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Passes a contact change through to the console view model so that it reloads the current
    ''' user.
    ''' </summary>
    Public Sub ZendevioContactChanged()
        XperiosViewModel.ConsoleViewModel.RefreshCurrentUser()
    End Sub

#Region "IHelpPopup"

    ''' <summary>
    ''' Returns an empty string for every control name, so no help text is supplied by this view
    ''' model.
    ''' </summary>
    Private Function GetHelpText(ControlName As String) As String Implements IHelpPopup.GetHelpText
        Return ""
    End Function

#End Region

End Class
