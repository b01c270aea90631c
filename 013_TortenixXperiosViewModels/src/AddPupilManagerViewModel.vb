' Collects a list of new pupils, typed in row by row or read from a spreadsheet, and then enrols
' each one into the diary of one activity plan year. The nested row view model holds one pupil's
' fields, and its setters keep the date of birth, the selected school year and the selected
' teaching group in step. The outer class owns the gender, subject and teaching group lookup lists
' the rows read from; InitialiseDataloadAsync loads them. ActivityPlanYearViewModel must be set
' before SavePupils runs, because it supplies the date bounds, plan, venue and diary collection.
' Toolbar commands go through ProcessCommandAsync, which adds or removes rows, starts an import or
' writes the template file.
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class AddPupilManagerViewModel

    Inherits DialogViewModel
    Implements IDataImportViewModel

    Partial Public Class AddPupilViewModel
        Inherits BaseViewModel

        Private m_Gender_GenderLK As LKGenderViewModel
        Private m_Subject_SubjectLK As LKSubjectViewModel
        Private m_TeachingGroup_TeachingGroupLK As LKTeachingGroupViewModel

        ''' <summary>
        ''' Back-reference to the owning manager. The Available*LK getters read the lookup lists
        ''' from it, so the constructor must receive a non-null manager.
        ''' </summary>
        Public Property AddPupilManagerViewModel As AddPupilManagerViewModel

        Public Sub New(AddPupilManagerViewModel As AddPupilManagerViewModel)
            Me.AddPupilManagerViewModel = AddPupilManagerViewModel
        End Sub
        Public Property FirstName As String
            Get
                Return m_FirstName
            End Get
            Set(value As String)
                If ChangePropertyValue(Of String)(m_FirstName, value) Then
                    RaisePropertyChanged("FirstName")
                End If
            End Set
        End Property
        Private m_FirstName As String
        Public Property LastName As String
            Get
                Return m_LastName
            End Get
            Set(value As String)
                If ChangePropertyValue(Of String)(m_LastName, value) Then
                    RaisePropertyChanged("LastName")
                End If
            End Set
        End Property

        Private m_LastName As String

        ''' <summary>
        ''' Turning this on when there is no DOB fills in a default of ten years before now, and the
        ''' DOB setter then derives a school year from it. Turning it off clears DOB, and the DOB
        ''' setter then selects the -9 school year entry.
        ''' </summary>
        Public Property DOB_IsChecked As Boolean
            Get
                Return m_DOB_IsChecked
            End Get
            Set(value As Boolean)
                If ChangePropertyValue(Of Boolean)(m_DOB_IsChecked, value) Then
                    RaisePropertyChanged("DOB_IsChecked")
                    If value Then
                        If DOB Is Nothing Then
                            DOB = DateTime.Now.AddYears(-10)
                        End If
                    Else
                        DOB = Nothing
                    End If
                End If
            End Set
        End Property

        Private m_DOB_IsChecked As Boolean
        ''' <summary>
        ''' Every change to DOB re-derives the selected school year, so a year picked by hand is
        ''' replaced whenever DOB changes afterwards.
        ''' </summary>
        Public Property DOB As DateTime?
            Get
                Return m_DOB
            End Get
            Set(value As DateTime?)
                If ChangePropertyValue(Of DateTime?)(m_DOB, value) Then
                    RaisePropertyChanged("DOB")
                    If value Is Nothing Then
                        ' If the dictionary has no -9 key, FirstOrDefault gives the default pair
                        ' (key 0, value Nothing), and SchoolYear becomes 0.
                        SchoolYear_SchoolYearLK = AvailableSchoolYearsLK.FirstOrDefault(Function(x) x.Key = -9)
                    Else
                        ' The year is computed from the configuration's academic start month,
                        ' school year start month and start school age, with 0 and Date.MinValue
                        ' passed as the remaining arguments. If the result is not a key in
                        ' AvailableSchoolYearsLK, the default pair with key 0 is selected.
                        Dim iSchoolYear As Integer = PupilModel.SchoolYear(XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, XperiosViewModel.CurrentConfiguration.StartSchoolYearMonth, value, 0, XperiosViewModel.CurrentConfiguration.StartSchoolAge, Date.MinValue)
                        SchoolYear_SchoolYearLK = AvailableSchoolYearsLK.FirstOrDefault(Function(x) x.Key = iSchoolYear)
                    End If

                End If
            End Set
        End Property

        Private m_DOB As DateTime?

        ''' <summary>
        ''' Formats the date as day, abbreviated month and two-digit year in the current UI culture.
        ''' It gives an empty string when there is no DOB.
        ''' </summary>
        Public ReadOnly Property DOB_Formatted As String
            Get
                If DOB IsNot Nothing Then
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DOB)
                End If
                Return ""
            End Get
        End Property

        Public Property SchoolClass As String
            Get
                Return m_SchoolClass
            End Get
            Set(value As String)
                If ChangePropertyValue(Of String)(m_SchoolClass, value) Then
                    RaisePropertyChanged("SchoolClass")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Starts as an empty string rather than Nothing, so a row whose class is never filled in
        ''' passes "" to the applicant model.
        ''' </summary>
        Private m_SchoolClass As String = ""
        Public Property SchoolYear As Integer
            Get
                Return m_SchoolYear
            End Get
            Set(value As Integer)
                If ChangePropertyValue(Of Integer)(m_SchoolYear, value) Then
                    RaisePropertyChanged("SchoolYear")
                End If
            End Set
        End Property

        Private m_SchoolYear As Integer
        Public Property ParentEmail As String
            Get
                Return m_ParentEmail
            End Get
            Set(value As String)
                If ChangePropertyValue(Of String)(m_ParentEmail, value) Then
                    RaisePropertyChanged("ParentEmail")
                End If
            End Set
        End Property

        Private m_ParentEmail As String = ""

        ''' <summary>
        ''' Builds a new dictionary on every read, from the configured education system and the
        ''' not-at-school setting. The DOB setter, the import and any binding therefore each get
        ''' their own copy, and they match entries only by key or value.
        ''' </summary>
        Public ReadOnly Property AvailableSchoolYearsLK As Dictionary(Of Integer, String)
            Get
                Dim eSystem As ConfigurationModel.EducationSystemEnum = CType(XperiosViewModel.CurrentConfiguration.EducationSystem, ConfigurationModel.EducationSystemEnum)

                Dim stdYears As Dictionary(Of Integer, String) = PupilModel.GetSchoolYears(eSystem, XperiosViewModel.CurrentConfiguration.AllowNotCurrentlyAtSchool, True)

                Return stdYears
            End Get
        End Property

        ''' <summary>
        ''' The selected pair drives both SchoolYear (its key) and SchoolYearDsc (its text).
        ''' Notifications for SchoolYear and SchoolYearOffset are raised before SchoolYear is
        ''' assigned, and the SchoolYear setter raises its own notification again once the value
        ''' changes.
        ''' </summary>
        Public Property SchoolYear_SchoolYearLK As KeyValuePair(Of Integer, String)
            Get
                Return m_SchoolYear_SchoolYearLK
            End Get
            Set(value As KeyValuePair(Of Integer, String))
                If ChangePropertyValue(Of KeyValuePair(Of Integer, String))(m_SchoolYear_SchoolYearLK, value) Then
                    RaisePropertyChanged("SchoolYear")
                    RaisePropertyChanged("SchoolYearOffset")
                    RaisePropertyChanged("SchoolYear_SchoolYearLK")
                    SchoolYear = value.Key
                    SchoolYearDsc = value.Value
                End If
            End Set
        End Property

        Private m_SchoolYear_SchoolYearLK As KeyValuePair(Of Integer, String)

        Public Property SchoolYearDsc As String
            Get
                Return m_SchoolYearDsc
            End Get
            Set(value As String)
                ' Assigns the value and notifies with no change check, so each school year
                ' selection always raises SchoolYearDsc.
                m_SchoolYearDsc = value
                RaisePropertyChanged("SchoolYearDsc")
            End Set
        End Property

        Private m_SchoolYearDsc As String


        Public Property Gender As Guid?
            Get
                Return m_Gender
            End Get
            Set(value As Guid?)
                If ChangePropertyValue(Of Guid?)(m_Gender, value) Then
                    RaisePropertyChanged("Gender")
                    RaisePropertyChanged("Gender_Visible")
                    RaisePropertyChanged("Gender_GenderLK")
                End If
            End Set
        End Property

        Private m_Gender As Guid?

        ''' <summary>
        ''' Each label and tooltip looks up a language key, with the second argument as the fallback
        ''' text.
        ''' </summary>
        Public ReadOnly Property Gender_Label As String
            Get
                Return XperiosLanguage.GetLanguageString("Gender", "Gender")
            End Get
        End Property

        Public ReadOnly Property Gender_ToolTip As String
            Get
                Return XperiosLanguage.GetLanguageString("Gender_ToolTip", "Enter Gender")
            End Get
        End Property

        ''' <summary>
        ''' Copies every entry of the owner's gender list into a new list on each read. It returns
        ''' Nothing while the owner's lookups are not yet loaded, so a bound picker shows no choices
        ''' until then.
        ''' </summary>
        Public ReadOnly Property AvailableGenderLK As List(Of LKGenderViewModel)
            Get
                If AddPupilManagerViewModel.GenderLK IsNot Nothing Then
                    Dim bAvailable As List(Of LKGenderViewModel) = AddPupilManagerViewModel.GenderLK.ToList
                    Return bAvailable
                End If
                Return Nothing
            End Get
        End Property

        Public Property [Subject] As Guid?
            Get
                Return m_Subject
            End Get
            Set(value As Guid?)
                If ChangePropertyValue(Of Guid?)(m_Subject, value) Then
                    RaisePropertyChanged("Subject")
                    RaisePropertyChanged("Subject_Visible")
                    RaisePropertyChanged("Subject_SubjectLK")
                End If
            End Set
        End Property

        Private m_Subject As Guid?

        Public ReadOnly Property Subject_Label As String
            Get
                Return XperiosLanguage.GetLanguageString("Subject", "Subject")
            End Get
        End Property

        Public ReadOnly Property Subject_ToolTip As String
            Get
                Return XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
            End Get
        End Property

        Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
            Get
                If AddPupilManagerViewModel.SubjectLK IsNot Nothing Then
                    ' Where(True) keeps every item, so this is a fresh copy of the owner's subject
                    ' list.
                    Dim bAvailable As List(Of LKSubjectViewModel) = AddPupilManagerViewModel.SubjectLK.Where(Function(x) True).ToList
                    Return bAvailable
                End If
                Return Nothing
            End Get
        End Property


        Public Property TeachingGroup As Guid?
            Get
                Return m_TeachingGroup
            End Get
            Set(value As Guid?)
                ' After the ID changes, the matching lookup entry is selected. That setter assigns
                ' the same ID back, and the round trip stops because these setters only continue
                ' when ChangePropertyValue reports a change.
                If ChangePropertyValue(Of Guid?)(m_TeachingGroup, value) Then
                    RaisePropertyChanged("TeachingGroup")
                    RaisePropertyChanged("TeachingGroup_Visible")
                    RaisePropertyChanged("TeachingGroup_TeachingGroupLK")
                    ' AvailableTeachingGroupLK is Nothing until the owner's lookups are loaded, so
                    ' this setter must not run before LoadLookupsAsync has finished. When no entry
                    ' has this ID, for example AppGuid.Empty from an import, the selection becomes
                    ' Nothing and the display name becomes "".
                    TeachingGroup_TeachingGroupLK = AvailableTeachingGroupLK.FirstOrDefault(Function(x) Nullable.Equals(x.ID, value))
                End If
            End Set
        End Property

        Private m_TeachingGroup As Guid?

        Public ReadOnly Property TeachingGroup_Label As String
            Get
                Return XperiosLanguage.GetLanguageString("TeachingGroup", "TeachingGroup")
            End Get
        End Property

        Public ReadOnly Property TeachingGroup_ToolTip As String
            Get
                Return XperiosLanguage.GetLanguageString("TeachingGroup_ToolTip", "Enter TeachingGroup")
            End Get
        End Property

        Public ReadOnly Property AvailableTeachingGroupLK As List(Of LKTeachingGroupViewModel)
            Get
                If AddPupilManagerViewModel.TeachingGroupLK IsNot Nothing Then
                    Dim bAvailable As List(Of LKTeachingGroupViewModel) = AddPupilManagerViewModel.TeachingGroupLK.Where(Function(x) True).ToList
                    Return bAvailable
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' The selected teaching group; selecting one sets TeachingGroup to its ID.
        ''' </summary>
        Public Property TeachingGroup_TeachingGroupLK As LKTeachingGroupViewModel
            Get
                Return m_TeachingGroup_TeachingGroupLK
            End Get
            Set(value As LKTeachingGroupViewModel)
                If ChangePropertyValue(Of LKTeachingGroupViewModel)(m_TeachingGroup_TeachingGroupLK, value) Then
                    RaisePropertyChanged("TeachingGroup_TeachingGroupLK")
                    RaisePropertyChanged("TeachingGroup_DisplayName")
                    ' Clearing the selection to Nothing leaves TeachingGroup holding its previous
                    ' ID.
                    If value IsNot Nothing Then TeachingGroup = value.ID
                End If
            End Set
        End Property

        ''' <summary>
        ''' This text, and not the ID, is what SavePupils writes onto each diary model created for
        ''' the pupil.
        ''' </summary>
        Public ReadOnly Property TeachingGroup_DisplayName As String
            Get
                Return If(TeachingGroup_TeachingGroupLK Is Nothing, "", TeachingGroup_TeachingGroupLK.TeachingGroupDsc)
            End Get
        End Property


        'This derived field will store the difference in SchoolYear vs. SchoolYear requested. 
        Public ReadOnly Property SchoolYearOffset As Integer
            Get
                ' The -9 entry always gives an offset of 0, whatever the DOB.
                If SchoolYear_SchoolYearLK.Key = -9 Then
                    Return 0
                End If
                ' The 32767 entry is returned as is instead of as a difference.
                If SchoolYear_SchoolYearLK.Key = 32767 Then
                    Return SchoolYear_SchoolYearLK.Key
                End If
                Dim iSchoolYear As Integer
                If DOB IsNot Nothing Then
                    ' Uses PupilModel.SchoolYearFromAge, a different call from the
                    ' PupilModel.SchoolYear used by the DOB setter. For example, if the DOB gives
                    ' year 4 here and the selected key is 5, the offset is 1; if the selected key
                    ' is 3, it is -1.
                    iSchoolYear = PupilModel.SchoolYearFromAge(XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, XperiosViewModel.CurrentConfiguration.StartSchoolYearMonth, XperiosViewModel.CurrentConfiguration.StartSchoolAge, DOB.Value, Date.MinValue)
                Else
                    'The SchoolYear property tracks any explicit change to DOB so it will be the current school year
                    'for this pupil, and can be used to detect the difference.
                    iSchoolYear = SchoolYear
                End If
                Return SchoolYear_SchoolYearLK.Key - iSchoolYear
            End Get
        End Property


        ''' <summary>
        ''' Passed to both applicant models as ActivityPlanType when the pupils are saved; an import
        ''' fills it from the sheet.
        ''' </summary>
        Public Property LessonType As String
            Get
                Return m_LessonType
            End Get
            Set(value As String)
                If ChangePropertyValue(Of String)(m_LessonType, value) Then
                    RaisePropertyChanged("LessonType")
                End If
            End Set
        End Property

        Private m_LessonType As String

        Public ReadOnly Property LessonType_Label As String
            Get
                Return XperiosLanguage.GetLanguageString("LessonType_Label", "Lesson Type")
            End Get
        End Property

        Public ReadOnly Property LessonType_ToolTip As String
            Get
                Return XperiosLanguage.GetLanguageString("LessonType_ToolTip", "Select a Lesson Type")
            End Get
        End Property

        Public ReadOnly Property FirstName_Label As String
            Get
                Return XperiosLanguage.GetLanguageString("FistName_Label", "First Name")
            End Get
        End Property

        Public ReadOnly Property LastName_Label As String
            Get
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End Get
        End Property

        Public ReadOnly Property DOB_Label As String
            Get
                Return XperiosLanguage.GetLanguageString("DOB_Label", "DOB")
            End Get
        End Property

        Public ReadOnly Property SchoolYear_Label As String
            Get
                Return XperiosLanguage.GetLanguageString("SchoolYear_Label", "School Year")
            End Get
        End Property

        Public ReadOnly Property SchoolClass_Label As String
            Get
                Return XperiosLanguage.GetLanguageString("SchoolClass_Label", "School Class")
            End Get
        End Property

        Public ReadOnly Property ParentEmail_Label As String
            Get
                Return XperiosLanguage.GetLanguageString("ParentEmail_Label", "Parent Email")
            End Get
        End Property

        Public ReadOnly Property FirstName_ToolTip As String
            Get
                Return XperiosLanguage.GetLanguageString("FirstName_ToolTip", "Enter First Name")
            End Get
        End Property

        Public ReadOnly Property LastName_ToolTip As String
            Get
                Return XperiosLanguage.GetLanguageString("LastName_ToolTip", "Enter Last Name")
            End Get
        End Property

        Public ReadOnly Property DOB_ToolTip As String
            Get
                Return XperiosLanguage.GetLanguageString("DOB_ToolTip", "Enter Date of Birth")
            End Get
        End Property

        Public ReadOnly Property SchoolYear_ToolTip As String
            Get
                Return XperiosLanguage.GetLanguageString("SchoolYear_ToolTip", "Enter School Year")
            End Get
        End Property

        Public ReadOnly Property SchoolClass_ToolTip As String
            Get
                Return XperiosLanguage.GetLanguageString("SchoolClass_ToolTip", "Enter School Class")
            End Get
        End Property

        Public ReadOnly Property ParentEmail_ToolTip As String
            Get
                Return XperiosLanguage.GetLanguageString("ParentEmail_ToolTip", "Enter Parent Email")
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The rows that SavePupils enrols. Add and Remove notify through the collection itself, and
    ''' this setter only notifies when the whole collection is replaced.
    ''' </summary>
    Public Property AddPupilList As ObservableCollection(Of AddPupilViewModel)
        Get
            Return m_AddPupilList
        End Get
        Set(value As ObservableCollection(Of AddPupilViewModel))
            If ChangePropertyValue(Of ObservableCollection(Of AddPupilViewModel))(m_AddPupilList, value) Then
                RaisePropertyChanged("AddPupilList")
            End If
        End Set
    End Property

    Private m_AddPupilList As New ObservableCollection(Of AddPupilViewModel)

    ''' <summary>
    ''' A change of selection refreshes the toolbar, because the visibility of RemovePupil depends
    ''' on whether a row is selected.
    ''' </summary>
    Public Property SelectedListViewModel As AddPupilViewModel
        Get
            Return m_SelectedListViewModel
        End Get
        Set(value As AddPupilViewModel)
            If ChangePropertyValue(Of AddPupilViewModel)(m_SelectedListViewModel, value) Then
                RaisePropertyChanged("SelectedListViewModel")
                ToolbarCoordinator.RefreshToolbarInline()
            End If
        End Set
    End Property

    Private m_SelectedListViewModel As AddPupilViewModel

    Public Property ActivityPlanDsc As String
        Get
            Return m_ActivityPlanDsc
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_ActivityPlanDsc, value) Then
                RaisePropertyChanged("ActivityPlanDsc")
            End If
        End Set
    End Property

    Private m_ActivityPlanDsc As String

    Public Property ActivityPlanYearViewModel As ActivityPlanYearViewModel
        Get
            Return m_ActivityPlanYearViewModel
        End Get
        Set(value As ActivityPlanYearViewModel)
            If ChangePropertyValue(Of ActivityPlanYearViewModel)(m_ActivityPlanYearViewModel, value) Then
                RaisePropertyChanged("ActivityPlanYearViewModel")
                ' Term1StartDate must have a value, and the assigned view model must not be
                ' Nothing, or these lines throw. StartDate is reset to the term start each time a
                ' different plan year is assigned.
                StartDate = value.Term1StartDate.Value
                ' The bounds cover one academic year. With start month 9 and academic year number
                ' N, MinDate is day 1 of month 9 in N and MaxDate is the last day of month 8 in
                ' N+1. Nothing here clamps StartDate to these bounds.
                MinDate = New DateTime(value.AcademicYear_AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)
                MaxDate = New DateTime(value.AcademicYear_AcademicYearNo + 1, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1).AddDays(-1)
            End If
        End Set
    End Property

    Private m_ActivityPlanYearViewModel As ActivityPlanYearViewModel

    ''' <summary>
    ''' Filled by LoadLookupsAsync. Each is Nothing before loading and an empty list if its fetch
    ''' failed.
    ''' </summary>
    Public Property GenderLK As List(Of LKGenderViewModel)
    Public Property SubjectLK As List(Of LKSubjectViewModel)
    Public Property TeachingGroupLK As List(Of LKTeachingGroupViewModel)

    ''' <summary>
    ''' Used as the application, start, accepted and offer date of every saved pupil. It also limits
    ''' the diary entries a pupil is added to, to those that are undated or start on or after it.
    ''' </summary>
    Public Property StartDate As DateTime
        Get
            Return m_StartDate
        End Get
        Set(value As DateTime)
            If ChangePropertyValue(Of DateTime)(m_StartDate, value) Then
                RaisePropertyChanged("StartDate")
            End If
        End Set
    End Property

    Private m_StartDate As DateTime

    Public Property MinDate As DateTime
        Get
            Return m_MinDate
        End Get
        Set(value As DateTime)
            If ChangePropertyValue(Of DateTime)(m_MinDate, value) Then
                RaisePropertyChanged("MinDate")
            End If
        End Set
    End Property

    Private m_MinDate As DateTime

    Public Property MaxDate As DateTime
        Get
            Return m_MaxDate
        End Get
        Set(value As DateTime)
            If ChangePropertyValue(Of DateTime)(m_MaxDate, value) Then
                RaisePropertyChanged("MaxDate")
            End If
        End Set
    End Property

    Private m_MaxDate As DateTime

    Public ReadOnly Property StartDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
        End Get
    End Property

    Public ReadOnly Property FirstName_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property

    Public ReadOnly Property LastName_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property

    Public ReadOnly Property DOB_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("DOB", "DOB")
        End Get
    End Property

    Public ReadOnly Property SchoolYear_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("SchoolYear", "School Year")
        End Get
    End Property

    Public ReadOnly Property SchoolClass_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("SchoolClass", "School Class")
        End Get
    End Property

    Public ReadOnly Property ParentEmail_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("ParentEmail", "Parent Email")
        End Get
    End Property

    Public Property LinkModels As Dictionary(Of String, List(Of IImportLinkedList)) Implements IDataImportViewModel.LinkModels

    ''' <summary>
    ''' Replaced with a newly resolved instance on every import by ProcessImport, then read by
    ''' ProcessImportExcel.
    ''' </summary>
    Public Property CurrentSpreadsheetImportViewModel As ISpreadsheetImportViewModel Implements IDataImportViewModel.CurrentSpreadsheetImportViewModel

    ''' <summary>
    ''' The base toolbar is defined first, then four items are appended. Each item's visibility is
    ''' delegated to ShowToolBarTool with its own key, so it is re-evaluated whenever the toolbar
    ''' refreshes.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()
        ToolBarItems.Add(New ToolBarItem() With {
                             .ToolBarItemKey = "AddPupil",
                             .ToolBarToolTip = "AddPupil",
                             .ButtonPath = "AddPupil",
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddPupil")
                         })
        ToolBarItems.Add(New ToolBarItem() With {
                             .ToolBarItemKey = "ImportFile",
                             .ToolBarToolTip = "ImportFile",
                             .ButtonPath = "ImportFile",
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("ImportFile")
                         })
        ToolBarItems.Add(New ToolBarItem() With {
                            .ToolBarItemKey = "DownloadTemplate",
                            .ToolBarToolTip = "Download Template",
                            .ButtonPath = "Download",
                            .ToolBarItemVisibleAction = Function() ShowToolBarTool("DownloadTemplate")
                        })
        ToolBarItems.Add(New ToolBarItem() With {
                             .ToolBarItemKey = "RemovePupil",
                             .ToolBarToolTip = "Remove Pupil",
                             .ButtonPath = "RemovePupil",
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("RemovePupil")
                         })
        Return ToolBarItems
    End Function


    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey
            Case "AddPupil"
                Return True
            Case "ImportFile", "DownloadTemplate"
                ' Import and template download are offered only while the list is empty. Adding
                ' one row by hand hides them until the list is emptied again.
                Return AddPupilList.Count = 0
            Case "RemovePupil"
                Return SelectedListViewModel IsNot Nothing
            Case "SelectItem"
                ' The base SelectItem button is always hidden in this dialog.
                Return False
            Case Else
                Return MyBase.ShowToolBarTool(ToolBarItemKey)
        End Select
    End Function

    ''' <summary>
    ''' Stops at the first row with a blank first or last name and returns the error reply without
    ''' calling the base check. A missing first name also shows a message, while a missing last name
    ''' only sets the error on the reply. An empty list goes straight to the base check.
    ''' </summary>
    Public Overrides Function OKToSaveAsync() As Task(Of ServerReplyContext)
        Dim iResult As New ServerReplyContext
        For Each item In AddPupilList
            If String.IsNullOrWhiteSpace(item.FirstName) Then
                DisplayErrorMessage("Add Pupils", "First Name is required for all pupils.", True)
                iResult.SetError("FirstNameRequired", "First Name is required for all pupils.")
                Return Task.FromResult(iResult)
            End If
            If String.IsNullOrWhiteSpace(item.LastName) Then
                iResult.SetError("LastNameRequired", "Last Name is required for all pupils.")
                Return Task.FromResult(iResult)
            End If
        Next

        Return MyBase.OKToSaveAsync()
    End Function

    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal DialogName As String)
        SetRootViewModel(RootViewModel)
        Me.DialogName = DialogName
    End Sub

    Public Sub SavePupils()
        ' Picks the diary entries for this plan's venue and plan year that are undated or start on
        ' or after StartDate.
        Dim diaryViewModelCollection As IEnumerable(Of DiaryViewModel) = Me.ActivityPlanYearViewModel.ActivityPlanViewModel.ParentCollection.DiaryViewModelCollection.VmList.Where(Function(x) x.Owner = Me.ActivityPlanYearViewModel.ActivityPlanViewModel.VenueID AndAlso x.ActivityPlanYear = Me.ActivityPlanYearViewModel.ActivityPlanYear AndAlso (x.StartDateTime Is Nothing OrElse x.StartDateTime >= StartDate))
        Dim LKDiaryModelList As New List(Of LKDiaryModel)
        Dim firstDiaryViewModel As DiaryViewModel = Nothing
        For Each item In diaryViewModelCollection
            LKDiaryModelList.Add(item.LKDiaryViewModel.LKDiaryModel)
            ' The teacher search runs again for each later item until it finds something. It looks
            ' across the whole diary list, not only this venue, for a teacher entry in the same
            ' plan year with the item's session number. If no session has one, pupils get no
            ' TeacherID.
            If firstDiaryViewModel Is Nothing Then
                firstDiaryViewModel = Me.ActivityPlanYearViewModel.ActivityPlanViewModel.ParentCollection.DiaryViewModelCollection.VmList.Where(Function(x) x.ActivityPlanYear = Me.ActivityPlanYearViewModel.ActivityPlanYear AndAlso x.SessionNo = item.SessionNo AndAlso x.ContactCategory = ContactCategoryEnum.Teacher).FirstOrDefault()
            End If
        Next
        ' Each pupil gets a full applicant model and a lookup model with the same new
        ' TuitionApplicant GUID, status "A", and StartDate for all four dates. A school year of 5
        ' is stored as the text "5". VenueID must have a value.
        For Each pupil In AddPupilList
            Dim tuitionApplicantModel As New TuitionApplicantModel With {
                .PupilID = Nothing,
                .Booker = Nothing,
                .Debtor = Nothing,
                .VATCode = Nothing,
                .ActivityRate = Nothing,
                .PupilFirstName = pupil.FirstName,
                .PupilLastName = pupil.LastName,
                .FirstName = pupil.FirstName,
                .LastName = pupil.LastName,
                .PupilDOB = pupil.DOB,
                .PupilSchoolClass = pupil.SchoolClass,
                .PupilSchoolYear = CStr(pupil.SchoolYear),
                .ParentGuardianEmail = pupil.ParentEmail,
                .Subject = pupil.[Subject],
                .Gender = pupil.Gender,
                .AcademicYear = ActivityPlanYearViewModel.AcademicYear,
                .Activity = ActivityPlanYearViewModel.ActivityPlanViewModel.Activity,
                .ActivityPlan = ActivityPlanYearViewModel.ActivityPlan,
                .ActivityPlanDsc = ActivityPlanDsc,
                .ActivityPlanType = pupil.LessonType,
                .ServiceType = ActivityPlanYearViewModel.ActivityPlanViewModel.ServiceType,
                .ApplicationDateTime = StartDate,
                .StartDate = StartDate,
                .AcceptedDate = StartDate,
                .OfferDate = StartDate,
                .Status = "A",
                .TuitionApplicant = Guid.NewGuid(),
                .SchoolYearOffset = pupil.SchoolYearOffset,
                .ApplicationRef = "",
                .CurrentLevel = "",
                .Narrative = "",
                .VenueContactID = ActivityPlanYearViewModel.ActivityPlanViewModel.VenueID.Value
            }
            ' The lookup copy adds the school billed hours service category and the activity
            ' description, and sets the duration and contact-time fields to zero or False.
            Dim lktuitionApplicantModel As New LKTuitionApplicantModel With {
                .PupilID = Nothing,
                .FirstName = tuitionApplicantModel.FirstName,
                .LastName = tuitionApplicantModel.LastName,
                .Booker = Nothing,
                .Debtor = Nothing,
                .VATCode = Nothing,
                .ActivityRate = Nothing,
                .PupilDOB = tuitionApplicantModel.PupilDOB,
                .PupilSchoolClass = tuitionApplicantModel.PupilSchoolClass,
                .PupilSchoolYear = tuitionApplicantModel.PupilSchoolYear,
                .Subject = tuitionApplicantModel.Subject,
                .TuitionApplicant = tuitionApplicantModel.TuitionApplicant,
                .Gender = pupil.Gender,
                .AcademicYear = ActivityPlanYearViewModel.AcademicYear,
                .Activity = ActivityPlanYearViewModel.ActivityPlanViewModel.Activity,
                .ActivityPlan = ActivityPlanYearViewModel.ActivityPlan,
                .ActivityPlanDsc = ActivityPlanDsc,
                .ActivityPlanType = pupil.LessonType,
                .ServiceType = ActivityPlanYearViewModel.ActivityPlanViewModel.ServiceType,
                .ServiceTypeCategory = ServiceTypeCategoryEnum.SchoolBilledHours,
                .ApplicationDateTime = StartDate,
                .StartDate = StartDate,
                .AcceptedDate = StartDate,
                .OfferDate = StartDate,
                .Status = "A",
                .SchoolYearOffset = pupil.SchoolYearOffset,
                .ActivityDsc = ActivityPlanYearViewModel.ActivityPlanViewModel.Activity_ActivityDsc,
                .ApplicationRef = "",
                .CurrentLevel = "",
                .Narrative = "",
                .PupilDuration = 0,
                .VenueContactID = ActivityPlanYearViewModel.ActivityPlanViewModel.VenueID.Value,
                .ContactTimeEquiv = 0,
                .BandTimeEquivType = False,
                .ContactTimeBand1Pupils = 0,
                .ContactTimeBand1Duration = 0,
                .ContactTimeBand2Duration = 0
            }
            If firstDiaryViewModel IsNot Nothing Then
                ' The teacher is set only on the full model, after both models are built.
                tuitionApplicantModel.TeacherID = firstDiaryViewModel.TeacherID
            End If

            ' Wraps both models in a view model attached to the plan's pupil activity collection.
            ' The diary manager adds that view model's applicant to the gathered diary list.
            Dim tuitionApplicantViewModel As New TuitionApplicantViewModel(ActivityPlanYearViewModel.ActivityPlanViewModel.PupilActivityViewModelCollection, True, tuitionApplicantModel, New LKTuitionApplicantViewModel With {.LKBaseModel = lktuitionApplicantModel}, False)
            ' A new DiaryManager is created and disposed for each pupil.
            Using parser As New DiaryManager
                Dim addParserResult = parser.AddPupilToDiary(LKDiaryModelList, ActivityPlanYearViewModel.ActivityPlanViewModel.VenueID_ContactName, ActivityPlanDsc, tuitionApplicantViewModel.TuitionApplicant)
                If Not addParserResult.Success Then
                    DisplayErrorMessage("Add Pupils", "An error occurred when adding the pupil to the diary: " & addParserResult.ErrorContext.Message, True)
                    ' Leaving here skips the remaining pupils and the final refresh. Pupils
                    ' handled earlier in the loop stay committed, and the root stays marked as
                    ' modified.
                    Exit Sub
                End If
                For Each diaryModel In addParserResult.ModelList
                    ' Stamps each returned diary model with the pupil's teaching group text, or ""
                    ' when none is selected, before the commit.
                    diaryModel.TeachingGroup = pupil.TeachingGroup_DisplayName
                Next
                ' The commit goes through the plan's CurrentActivityPlanYearViewModel rather than
                ' through ActivityPlanYearViewModel.
                Dim commitResult = ActivityPlanYearViewModel.ActivityPlanViewModel.CurrentActivityPlanYearViewModel.CommitDiaryChanges(addParserResult.ModelList)
                If Not commitResult.Success Then
                    DisplayErrorMessage("Add Pupils", "An error occurred when committing the diary changes: " & commitResult.ErrorContext.Message, True)
                    Exit Sub
                End If
            End Using
            ' The root is marked as modified after each pupil is committed, not once at the end.
            RootViewModel.Modified = True
        Next
        ' Runs once after all pupils are saved, and moves the collection to its last record.
        ' AddPupilList is not cleared here.
        ActivityPlanYearViewModel.ActivityPlanViewModel.PupilActivityViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.LastRecord)
    End Sub

    'Single filename imports of any file type must be done within a loop context on the spreadsheet file.
    Private Sub ProcessImport(Filename As String)
        ' The extension is lowercased first, so ".XLSX" and ".xlsx" are both accepted.
        Dim FileExtension As String = IO.Path.GetExtension(Filename).ToLower
        If FileExtension = ".xls" OrElse FileExtension = ".xlsx" Then
            ' The sheet that reads the file: the school billed pupils template, as SaveTemplateFile gives it.
            CurrentSpreadsheetImportViewModel = Bootstrapper.Resolve(Of ISpreadsheetImportViewModel)
            ' Parent links the spreadsheet importer back to this view model, which provides
            ' LinkModels and Refresh through the import interface.
            CurrentSpreadsheetImportViewModel.Parent = Me
            CurrentSpreadsheetImportViewModel.SpreadsheetName = "SchoolBilledPupils"
            ' ProcessImportExcel casts every imported row to this type.
            CurrentSpreadsheetImportViewModel.SpreadsheetDataType = GetType(SchoolBilledPupilsWB)
            ' ProcessImportExcel is an Async Sub, so this call returns before the rows are read.
            ' The command reply is sent while the import is still running.
            ProcessImportExcel(Filename)
        Else
            DisplayErrorMessage("Import File", $"{FileExtension} is not a supported file type. Please select an Excel file.", True)
        End If
    End Sub

    ''' <summary>
    ''' Required by the import interface. There is nothing to reload here.
    ''' </summary>
    Public Sub Refresh() Implements IDataImportViewModel.Refresh
    End Sub

    Private Function SaveTemplateFile() As Boolean
        Try
            'Get the file selected
            Dim SpreadsheetTemplateFileName As String = "SchoolBilledPupilsTemplate.xlsx"
            Dim SaveFilename As String = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).SaveFileDialog("Excel files (*.xlsx)|*.xlsx", "", SpreadsheetTemplateFileName)
            Dim Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            ' The resource name is the assembly name, a dot, then the file name, so the template
            ' must be embedded under exactly that name. A missing resource gives Nothing, and the
            ' copy below then fails into the Catch.
            Using Stream As Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Assembly.GetName().Name + "." + SpreadsheetTemplateFileName)
                Using fileStream As New FileStream(SaveFilename, FileMode.Create, FileAccess.Write)
                    Stream.CopyTo(fileStream)
                End Using
            End Using
            Return True
        Catch ex As Exception
            DisplayErrorMessage("Can't Save Template", ex, True)
            Return False
        End Try
    End Function


    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        If CStr(Param) = "AddPupil" Then
            ' The new row is added first. Notifying and selecting it are posted to the UI context,
            ' so the selection, and the toolbar refresh it triggers, happen after the add.
            Dim newPupil As New AddPupilViewModel(Me)
            AddPupilList.Add(newPupil)
            Bootstrapper.UIThread_Context.Post(Sub(state)
                                                   RaisePropertyChanged("AddPupilList")
                                                   SelectedListViewModel = newPupil
                                               End Sub, Nothing)
            Modified = True
            Return New CommandReplyContext(True)
        ElseIf CStr(Param) = "RemovePupil" Then
            ' Removes the selected row, then selects the first remaining row, or Nothing when the
            ' list is empty.
            AddPupilList.Remove(SelectedListViewModel)
            SelectedListViewModel = AddPupilList.FirstOrDefault
            Return New CommandReplyContext(True)
        ElseIf CStr(Param) = "ImportFile" Then
            'Get the file selected
            Dim filenames As Dictionary(Of String, String) = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetFilesDialog("Excel files (*.xlsx;*.xls)|*.xlsx;*.xls", "")
            If filenames.Count > 0 Then
                ' Only the first file returned by the dialog is imported, even if several are
                ' picked.
                ProcessImport(filenames.FirstOrDefault.Key)
            End If
            Return New CommandReplyContext(True)
        ElseIf CStr(Param) = "DownloadTemplate" Then
            SaveTemplateFile()
            Return New CommandReplyContext(True)
        Else
            Return Await MyBase.ProcessCommandAsync(Param)
        End If

    End Function

    ''' <summary>
    ''' Lookups load before the base data load, so rows created afterwards can find the gender,
    ''' subject and teaching group lists.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Await LoadLookupsAsync()
        Return Await MyBase.InitialiseDataloadAsync()
    End Function

    ''' <summary>
    ''' The three lookups are fetched one after another. A failed fetch leaves an empty list rather
    ''' than Nothing, so after loading the Available*LK getters return a list. Because of
    ''' ConfigureAwait(False), the assignments and notifications after each await may run off the UI
    ''' thread.
    ''' </summary>
    Private Async Function LoadLookupsAsync() As Task
        'Load lookups from server.
        Dim dp As New GenderProxy(MyBase.UseMaster)
        Dim genderModelList = Await dp.GenderLookupAsync().ConfigureAwait(False)
        Dim GenderViewModelList As New List(Of LKGenderViewModel)
        If genderModelList.Success Then
            For Each dm As LKGenderModel In genderModelList.ModelList
                GenderViewModelList.Add(New LKGenderViewModel With {.LKGenderModel = dm})
            Next
            GenderLK = GenderViewModelList
        Else
            GenderLK = New List(Of LKGenderViewModel)
        End If
        RaisePropertyChanged("AvailableGenderLK")
        RaisePropertyChanged("Gender_GenderLK")
        RaisePropertyChanged("Gender_DisplayName")

        Dim sp As New SubjectProxy(MyBase.UseMaster)
        Dim subjectModelList = Await sp.SubjectLookupAsync().ConfigureAwait(False)
        Dim SubjectViewModelList As New List(Of LKSubjectViewModel)
        If subjectModelList.Success Then
            For Each dm As LKSubjectModel In subjectModelList.ModelList
                SubjectViewModelList.Add(New LKSubjectViewModel With {.LKSubjectModel = dm})
            Next
            SubjectLK = SubjectViewModelList
        Else
            SubjectLK = New List(Of LKSubjectViewModel)
        End If
        RaisePropertyChanged("AvailableSubjectLK")
        RaisePropertyChanged("Subject_SubjectLK")
        RaisePropertyChanged("Subject_DisplayName")

        Dim tp As New TeachingGroupProxy(MyBase.UseMaster)
        Dim teachingGroupModelList = Await tp.TeachingGroupLookupAsync().ConfigureAwait(False)
        Dim TeachingGroupViewModelList As New List(Of LKTeachingGroupViewModel)
        If teachingGroupModelList.Success Then
            For Each dm As LKTeachingGroupModel In teachingGroupModelList.ModelList
                TeachingGroupViewModelList.Add(New LKTeachingGroupViewModel With {.LKTeachingGroupModel = dm})
            Next
            TeachingGroupLK = TeachingGroupViewModelList
        Else
            TeachingGroupLK = New List(Of LKTeachingGroupViewModel)
        End If
        RaisePropertyChanged("AvailableTeachingGroupLK")
        RaisePropertyChanged("TeachingGroup_TeachingGroupLK")
        RaisePropertyChanged("TeachingGroup_DisplayName")
    End Function

    ''' <summary>
    ''' Reads the sheet through the current spreadsheet importer and turns each row into a new
    ''' AddPupilViewModel appended to AddPupilList. Text in the sheet is matched against the loaded
    ''' lookups. LoadLookupsAsync must have finished first, since SubjectLK, GenderLK and
    ''' TeachingGroupLK are read directly.
    ''' </summary>
    Private Async Sub ProcessImportExcel(Filename As String)

        Dim ImportSchoolBilledPupilsWBViewModel As ISpreadsheetImportViewModel = Nothing
        For Each models As IImportModel In Await CurrentSpreadsheetImportViewModel.ImportSpreadsheetAsync(Filename, "par_ImportExcelTermTime_School_Billed_Pupils", "Tuition_Applicant_And_Pupil")
            Dim pupilWB As SchoolBilledPupilsWB = DirectCast(models, SchoolBilledPupilsWB)

            Dim pupil As New AddPupilViewModel(Me)
            ' Subject and teaching group need an exact match on their description. An unmatched
            ' value is stored as AppGuid.Empty instead of Nothing.
            Dim iSubject = SubjectLK.Where(Function(x) x.SubjectDsc = pupilWB.Subject).FirstOrDefault
            If iSubject Is Nothing Then
                pupil.Subject = AppGuid.Empty
            Else
                pupil.Subject = iSubject.Subject
            End If
            ' Gender is matched by prefix, so a single letter such as "M" picks the first
            ' gender whose description starts with it, in GenderLK order. This searches the
            ' full GenderLK, not only the category 10 entries the picker offers.
            ' A blank cell matches no gender.
            Dim iGender = If(String.IsNullOrEmpty(pupilWB.Gender), Nothing, GenderLK.Where(Function(x) x.GenderDsc.StartsWith(pupilWB.Gender)).FirstOrDefault)
            If iGender Is Nothing Then
                pupil.Gender = AppGuid.Empty
            Else
                pupil.Gender = iGender.Gender
            End If
            Dim iTeachingGroup = TeachingGroupLK.Where(Function(x) x.TeachingGroupDsc = pupilWB.TeachingGroup).FirstOrDefault
            If iTeachingGroup Is Nothing Then
                pupil.TeachingGroup = AppGuid.Empty
            Else
                pupil.TeachingGroup = iTeachingGroup.TeachingGroup
            End If
            ' The school year is matched on its description text. If nothing matches, the default
            ' pair with key 0 and value Nothing is used.
            Dim iSchoolYear = pupil.AvailableSchoolYearsLK.Where(Function(x) x.Value = pupilWB.SchoolYear).FirstOrDefault
            pupil.FirstName = pupilWB.FirstName
            pupil.LastName = pupilWB.LastName
            pupil.SchoolClass = pupilWB.SchoolClass
            ' When the row has a DOB, the DOB setter below replaces this spreadsheet school
            ' year with the one derived from the DOB. When the row has no DOB, the setter is not
            ' called (ChangePropertyValue counts Nothing over Nothing as a change, and the setter
            ' would select the -9 entry), so the spreadsheet year stays. Swapping these two lines
            ' changes which value wins.
            pupil.SchoolYear_SchoolYearLK = iSchoolYear
            If pupilWB.DOB IsNot Nothing Then pupil.DOB = pupilWB.DOB
            pupil.LessonType = pupilWB.LessonType
            ' Rows are appended to whatever is already in the list.
            AddPupilList.Add(pupil)
            ' The importer of the last row read is kept so that completion can be checked once
            ' after the loop.
            ImportSchoolBilledPupilsWBViewModel = pupilWB.ParentViewModel
        Next
        Modified = True
        ' The list notification is posted to the UI context after every row has been added, not
        ' once per row.
        Bootstrapper.UIThread_Context.Post(AddressOf MyBase.RaisePropertyChanged, "AddPupilList")
        ' The completion check runs only when the sheet produced at least one row.
        If ImportSchoolBilledPupilsWBViewModel IsNot Nothing Then
            Await ImportSchoolBilledPupilsWBViewModel.CheckForImportCompletedAsync()
        End If

    End Sub

End Class
