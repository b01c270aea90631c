' Backs the pupil record card. It exposes the pupil's child collections and derived display values
' such as age and school year, plus localized labels. It lazily loads the two linked contacts and
' their relationship descriptions when the contact details section is toggled. Which fields appear
' depends on configuration flags and on DOB, Adult and view mode. Editing DOB runs through
' PropertyModified, which resets the school year offset and lookup item and then raises the change
' notifications for the fields that depend on it.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy.ModelSpecifications
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class PupilViewModel
    Inherits RecordCardBaseViewModel(Of PupilModel)
    Implements IContactTypeViewModel


#Region "Activity"

#End Region

#Region "Chart"
    ''' <summary>
    ''' Delegates to the audition applicant collection and reads False while no collection is
    ''' assigned. Passing the collection's FilterOn ByRef makes VB copy the new value back into that
    ''' property after the call, so ChangePropertyValue writes it straight through. The notification
    ''' and toolbar refresh happen only when the value actually changed, and setting it does nothing
    ''' while the collection is Nothing.
    ''' </summary>
    Public Property FilterOn As Boolean
        Get
            If AuditionApplicantViewModelCollection Is Nothing Then Return False
            Return AuditionApplicantViewModelCollection.FilterOn
        End Get
        Set(value As Boolean)
            If Not AuditionApplicantViewModelCollection Is Nothing AndAlso ChangePropertyValue(AuditionApplicantViewModelCollection.FilterOn, value) Then
                RaisePropertyChanged()
                RefreshToolBar()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like the other collection properties here, the setter stores into its backing field through
    ''' ChangePropertyValue and raises PropertyChanged only when that call reports a different
    ''' value, so assigning the same instance again is silent.
    ''' </summary>
    Public Property AuditionApplicantViewModelCollection As AuditionApplicantViewModelCollection
        Get
            Return m_AuditionApplicantViewModelCollection
        End Get
        Set(value As AuditionApplicantViewModelCollection)
            If ChangePropertyValue(m_AuditionApplicantViewModelCollection, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property EventDelegateViewModelCollection As EventDelegateViewModelCollection
        Get
            Return m_EventDelegateViewModelCollection
        End Get
        Set(value As EventDelegateViewModelCollection)
            If ChangePropertyValue(m_EventDelegateViewModelCollection, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property


    Public Property ExamSessionApplicantViewModelCollection As ExamSessionApplicantViewModelCollection
        Get
            Return m_ExamSessionApplicantViewModelCollection
        End Get
        Set(value As ExamSessionApplicantViewModelCollection)
            If ChangePropertyValue(m_ExamSessionApplicantViewModelCollection, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property StudyMemberViewModelCollection As StudyMemberViewModelCollection
        Get
            Return m_StudyMemberViewModelCollection
        End Get
        Set(value As StudyMemberViewModelCollection)
            If ChangePropertyValue(m_StudyMemberViewModelCollection, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property GroupMemberViewModelCollection As GroupMemberViewModelCollection
        Get
            Return m_GroupMemberViewModelCollection
        End Get
        Set(value As GroupMemberViewModelCollection)
            If ChangePropertyValue(m_GroupMemberViewModelCollection, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property ContactConsentViewModelCollection As ContactConsentViewModelCollection
        Get
            Return m_ContactConsentViewModelCollection
        End Get
        Set(value As ContactConsentViewModelCollection)
            If ChangePropertyValue(m_ContactConsentViewModelCollection, value) Then RaisePropertyChanged()
        End Set
    End Property

    ''' <summary>
    ''' True only when a consent collection exists and its filtered list holds at least one item.
    ''' The consent collection setter does not raise this property; InitialiseViewModel raises it so
    ''' bindings read it once the view model is set up.
    ''' </summary>
    Public ReadOnly Property PupilConsentDetails_Visible As Boolean
        Get
            If Not ContactConsentViewModelCollection Is Nothing Then
                If ContactConsentViewModelCollection.vmFilteredList.Count > 0 Then
                    Return True
                End If
            End If

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Computed from local time, and Age_Visible uses the same DOB.HasValue test. The birthday rule
    ''' counts a year once this year's month and day are reached, so a DOB on the 29th of month 2 is
    ''' not counted in a non-leap year until month 3 arrives.
    ''' </summary>
    Public ReadOnly Property Age As String
        Get
            If DOB.HasValue Then
                ' Starts one below the plain year difference and adds the year back if the
                ' birthday has passed. Example: years differ by 14, born month 6 day 15, today
                ' month 6 day 10: 14 - 1 = 13, same month but 15 > 10, so the result is 13. From
                ' day 15 onward it is 14.
                Dim Years As Integer = DateTime.Now.Year - DOB.Value.Year - 1
                If DOB.Value.Month < DateTime.Now.Month OrElse (DOB.Value.Month = DateTime.Now.Month AndAlso DOB.Value.Day <= DateTime.Now.Day) Then Years += 1
                Return CStr(Years)
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property Age_Label As String
        Get
            Return Language.GetLanguageString("Age_Label", "Age")
        End Get
    End Property

    Public ReadOnly Property ActivityType_ColLabel As String
        Get
            Return Language.GetLanguageString("ActivityType_ColLabel", "Type")
        End Get
    End Property
    Public ReadOnly Property Age_Visible As Boolean
        Get
            If DOB.HasValue Then Return True
            Return False
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Recomputed on every read by the shared PupilModel function from the configured start month,
    ''' DOB and SchoolYearOffset. PropertyModified depends on this reading the offset, which is why
    ''' it zeroes the offset before reading it.
    ''' </summary>
    Public ReadOnly Property SchoolYear As Integer
        Get
            Return PupilModel.SchoolYear(EnsembleViewModel.CurrentConfiguration.StartSchoolYearMonth, DOB, SchoolYearOffset)
        End Get
    End Property

    ''' <summary>
    ''' Same inputs as SchoolYear plus the configured culture code, giving the display text rather
    ''' than the number.
    ''' </summary>
    Public ReadOnly Property SchoolYearDsc As String
        Get
            Return PupilModel.SchoolYearDsc(EnsembleViewModel.CurrentConfiguration.CultureCode, EnsembleViewModel.CurrentConfiguration.StartSchoolYearMonth, DOB, SchoolYearOffset)
        End Get
    End Property

    Public Property ShowContactInfomation As Boolean
        Get
            Return m_ShowContactInfomation
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowContactInfomation, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' In design mode a fixed placeholder is returned so the Culture lookup is never called.
    ''' </summary>
    Public ReadOnly Property NationalityCodeDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(NationalityCode Value)"
            Return Culture.GetNationalityDsc(NationalityCode)
        End Get
    End Property

    ''' <summary>
    ''' Any real change of this value, whether expanding or collapsing, starts up to four background
    ''' loads. Each load starts only when its source ID or type has a value and its target is still
    ''' empty. The tasks are not awaited, so the setter returns at once and bindings update later
    ''' when each target property is assigned. Once a target is filled, later toggles skip that
    ''' load.
    ''' </summary>
    Public Property PupilContactDetails_Expanded As Boolean
        Get
            Return m_PupilContactDetails_Expanded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_PupilContactDetails_Expanded, value) Then
                RaisePropertyChanged()
                If Contact1ID.HasValue AndAlso Contact1ID_ContactViewModel Is Nothing Then
                    Task.Run(Async Function()
                                 ' The task runs after the setter returns, so the ID is checked
                                 ' again here in case it was cleared in the meantime.
                                 If Contact1ID Is Nothing Then Exit Function
                                 If Contact1ID.HasValue Then
                                     ' A new proxy is created for each load. The view model is
                                     ' built only when both the reply and its Model are present,
                                     ' so a failed lookup leaves the property Nothing and the next
                                     ' toggle tries again.
                                     Dim AdultResultsModel = Await New Tortenix.DataProxy.ContactProxy().GetContactAsync(Contact1ID.Value)
                                     If Not AdultResultsModel Is Nothing AndAlso AdultResultsModel.Model IsNot Nothing Then
                                         Contact1ID_ContactViewModel = New ContactViewModel() With {.ItemModel = AdultResultsModel.Model}
                                     End If
                                 End If
                             End Function)
                End If
                If Contact1RelationshipType.HasValue AndAlso Contact1RelationshipTypeDsc Is Nothing Then
                    Task.Run(Async Function()
                                 If Contact1RelationshipType.HasValue Then
                                     ' The lookup reply's Model is read directly. Storing the
                                     ' description makes the guard above skip this lookup on later
                                     ' toggles.
                                     Dim RelationshipType = (Await New Tortenix.DataProxy.RelationshipTypeProxy().RelationshipTypeLookupItemAsync(Contact1RelationshipType.Value)).Model
                                     If Not RelationshipType Is Nothing Then
                                         Contact1RelationshipTypeDsc = RelationshipType.RelationshipTypeDsc
                                     End If
                                 End If
                             End Function)
                End If
                ' Mirrors the contact 1 load, using Contact2ID and filling
                ' Contact2ID_ContactViewModel.
                If Contact2ID.HasValue AndAlso Contact2ID_ContactViewModel Is Nothing Then
                    Task.Run(Async Function()
                                 If Contact2ID Is Nothing Then Exit Function
                                 If Contact2ID.HasValue Then
                                     Dim AdultResultsModel = Await New Tortenix.DataProxy.ContactProxy().GetContactAsync(Contact2ID.Value)
                                     If Not AdultResultsModel Is Nothing AndAlso AdultResultsModel.Model IsNot Nothing Then
                                         Contact2ID_ContactViewModel = New ContactViewModel() With {.ItemModel = AdultResultsModel.Model}
                                     End If
                                 End If
                             End Function)
                End If
                ' Mirrors the contact 1 relationship lookup for Contact2RelationshipType.
                If Contact2RelationshipType.HasValue AndAlso Contact2RelationshipTypeDsc Is Nothing Then
                    Task.Run(Async Function()
                                 If Contact2RelationshipType.HasValue Then
                                     Dim RelationshipType = (Await New Tortenix.DataProxy.RelationshipTypeProxy().RelationshipTypeLookupItemAsync(Contact2RelationshipType.Value)).Model
                                     If Not RelationshipType Is Nothing Then
                                         Contact2RelationshipTypeDsc = RelationshipType.RelationshipTypeDsc
                                     End If
                                 End If
                             End Function)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Filled by the contact details setter. A non-Nothing value here also stops that setter from
    ''' looking the description up again.
    ''' </summary>
    Public Property Contact1RelationshipTypeDsc As String
        Get
            Return m_Contact1RelationshipTypeDsc
        End Get
        Set(value As String)
            If ChangePropertyValue(m_Contact1RelationshipTypeDsc, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property
    Public Property Contact2RelationshipTypeDsc As String
        Get
            Return m_Contact2RelationshipTypeDsc
        End Get
        Set(value As String)
            If ChangePropertyValue(m_Contact2RelationshipTypeDsc, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Wraps the loaded contact model for binding. Once it is set, the contact details setter no
    ''' longer reloads contact 1.
    ''' </summary>
    Public Property Contact1ID_ContactViewModel As ContactViewModel
        Get
            Return m_Contact1ID_ContactViewModel
        End Get
        Set(value As ContactViewModel)
            If ChangePropertyValue(m_Contact1ID_ContactViewModel, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property Contact2ID_ContactViewModel As ContactViewModel
        Get
            Return m_Contact2ID_ContactViewModel
        End Get
        Set(value As ContactViewModel)
            If ChangePropertyValue(m_Contact2ID_ContactViewModel, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property PupilSchoolViewModelCollection As PupilSchoolViewModelCollection
        Get
            Return m_PupilSchoolViewModelCollection
        End Get
        Set(value As PupilSchoolViewModelCollection)
            If ChangePropertyValue(m_PupilSchoolViewModelCollection, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public ReadOnly Property Disabilities_Label As String
        Get
            Return Language.GetLanguageString("Disabilities_Label", "Disabilities")
        End Get
    End Property

    ''' <summary>
    ''' Creates the finance manager from this view model and its parent container, then raises
    ''' PupilConsentDetails_Visible because nothing else notifies it.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()
        FinanceManager = New FinanceManager(Me, ParentContainerViewModel)
        RaisePropertyChanged("PupilConsentDetails_Visible")
    End Sub

    ''' <summary>
    ''' Only the audition applicant collection receives the new view mode here. DOB_IsChecked is
    ''' raised so that controls bound to it, including the Adult visibility rule, re-evaluate.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        'update vm collections to match current viewmode
        If Not AuditionApplicantViewModelCollection Is Nothing Then AuditionApplicantViewModelCollection.ViewMode = ViewMode
        RaisePropertyChanged("DOB_IsChecked")
    End Sub

    ''' <summary>
    ''' A fixed width for this record card's form, whatever the content.
    ''' </summary>
    Public Overrides Function UserGetFormWidth() As Integer
        Return 1200
    End Function

    ''' <summary>
    ''' The Activity tab is shown only in the SearchResults view mode. Every other tab name is
    ''' visible.
    ''' </summary>
    Public Overrides Function GetTabVisible(parameter As Object) As Boolean
        Select Case parameter
            Case "Activity"
                If Me.ViewMode = ViewModeEnum.SearchResults Then Return True
                Return False

            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' The base implementation runs first, then only a DOB change is handled here. With a DOB, the
    ''' offset is zeroed before SchoolYear is read, because SchoolYear depends on it. Without a DOB,
    ''' the offset becomes -1. The notifications at the end cover the values derived from DOB and
    ''' the offset.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of T)(ByVal PropertyName As String, ByVal OldValue As T, Optional ByVal SetModified As Boolean = True)
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            Case "DOB"
                If DOB.HasValue Then
                    SchoolYearOffset = 0
                    ' FirstOrDefault yields Nothing when no lookup key equals the computed year.
                    ' Example: if SchoolYear gives 7 with offset 0, the item keyed 7 is chosen. If
                    ' it gives -1, the offset is then set to -1, but the lookup item already
                    ' chosen with offset 0 is kept.
                    SchoolYear_SchoolYearLK = AvailableSchoolYearsLK.Where(Function(x) x.Key = SchoolYear).FirstOrDefault
                    If SchoolYear = -1 Then SchoolYearOffset = -1
                Else
                    SchoolYearOffset = -1
                End If
                RaisePropertyChanged("SchoolYear_SchoolYearLK")
                RaisePropertyChanged("SchoolYearOffset")
                RaisePropertyChanged("SchoolYearOffset_Visible")
                RaisePropertyChanged("SchoolYearOffset_IsChecked")
                RaisePropertyChanged("Age_Visible")
        End Select
    End Sub

    ''' <summary>
    ''' SchoolYearOffset is hidden without a DOB or for adults, and Adult is hidden while
    ''' DOB_IsChecked is set. The other listed fields each follow one configuration flag, and
    ''' BeenInCare and TimeInCare share the same flag. Any name not listed falls through to Display.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "SchoolYearOffset"
                If DOB Is Nothing Then Return CheckVisibilityEnum.Hide
                If Adult Then Return CheckVisibilityEnum.Hide
                Return CheckVisibilityEnum.Display
            Case "Adult"
                If DOB_IsChecked Then Return CheckVisibilityEnum.Hide
                Return CheckVisibilityEnum.Display
            Case "FreeSchoolMeals"
                If EnsembleViewModel.CurrentConfiguration.UseFSM Then Return CheckVisibilityEnum.Display
                Return CheckVisibilityEnum.Hide
            Case "SEN"
                If EnsembleViewModel.CurrentConfiguration.UseSEN Then Return CheckVisibilityEnum.Display
                Return CheckVisibilityEnum.Hide
            Case "LookedAfterChild"
                If EnsembleViewModel.CurrentConfiguration.UseLAC Then Return CheckVisibilityEnum.Display
                Return CheckVisibilityEnum.Hide
            Case "BeenInCare", "TimeInCare"
                If EnsembleViewModel.CurrentConfiguration.UseHasBeenInCare Then Return CheckVisibilityEnum.Display
                Return CheckVisibilityEnum.Hide
            Case "YoungCarer"
                If EnsembleViewModel.CurrentConfiguration.UseIsCarer Then Return CheckVisibilityEnum.Display
                Return CheckVisibilityEnum.Hide
            Case "NationalityCode"
                If EnsembleViewModel.CurrentConfiguration.UseNationality Then Return CheckVisibilityEnum.Display
                Return CheckVisibilityEnum.Hide
            Case "EthnicGroup"
                If EnsembleViewModel.CurrentConfiguration.UseEthnicGroups Then Return CheckVisibilityEnum.Display
                Return CheckVisibilityEnum.Hide
        End Select
        Return CheckVisibilityEnum.Display
    End Function

    ''' <summary>
    ''' Only SchoolYearOffset gets a custom label: fixed text that does not go through Language.
    ''' Returning True tells the caller FormattedValue was set. For any other name it returns False
    ''' and leaves FormattedValue untouched.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "SchoolYearOffset"
                FormattedValue = "School Year"
                Return True

        End Select
        Return False
    End Function

    ''' <summary>
    ''' Returns Nothing for every requested list type, so this view model supplies no lookup lists
    ''' through this call.
    ''' </summary>
    Public Overrides Function GetAvailableLK(Of ListType As ILKBaseViewModel)() As IEnumerable(Of ListType)
        Return Nothing
    End Function

    ''' <summary>
    ''' Assigning to the function name sets its return value. The reply is built with True
    ''' unconditionally, so no check here blocks a save.
    ''' </summary>
    Protected Overrides Function OKToSave() As Tortenix.Xperios.Core.ServerReplyContext
        OKToSave = New CommandReplyContext(True)
    End Function

    ''' <summary>
    ''' Each label passes its key to Language.GetLanguageString together with the English text to
    ''' use as the default. ContactF, ContactM, ContactRNS and ContactT are the gender option
    ''' captions.
    ''' </summary>
    Public ReadOnly Property ContactF_label As String
        Get
            Return Language.GetLanguageString("ContactF_label", "Female")
        End Get
    End Property

    Public ReadOnly Property ContactM_label As String
        Get
            Return Language.GetLanguageString("ContactM_label", "Male")
        End Get
    End Property

    Public ReadOnly Property ContactRNS_label As String
        Get
            Return Language.GetLanguageString("ContactRNS_label", "Rather Not Say")
        End Get
    End Property

    Public ReadOnly Property ContactT_label As String
        Get
            Return Language.GetLanguageString("ContactT_label", "Transgender")
        End Get
    End Property

    Public ReadOnly Property Nationality_Label As String
        Get
            Return Language.GetLanguageString("Nationality_Label", "Nationality")
        End Get
    End Property

    ''' <summary>
    ''' Captions for the BeenInCare options, whose suffixes are N, P and Y. Their visibility follows
    ''' the UseHasBeenInCare flag in UserCodeCheckVisibility.
    ''' </summary>
    Public ReadOnly Property BeenInCareN_Label As String
        Get
            Return Language.GetLanguageString("BeenInCareN_Label", "No")
        End Get
    End Property

    Public ReadOnly Property BeenInCareP_Label As String
        Get
            Return Language.GetLanguageString("BeenInCareP_Label", "Prefer not to say")
        End Get
    End Property

    Public ReadOnly Property BeenInCareY_Label As String
        Get
            Return Language.GetLanguageString("BeenInCareY_Label", "Yes")
        End Get
    End Property


End Class
