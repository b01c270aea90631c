' Supplies the pupil-specific hooks that the shared view-model base calls: label overrides, tab
' and field visibility, reactions to edited properties, toolbar buttons and their visibility,
' communication-tool availability, and cleanup after a save. PropertyModified raises change
' notifications for dependent names such as TimeInCare_Visible after edits that alter the
' conditions UserCodeCheckVisibility tests. A new visibility rule therefore usually needs a
' matching notification there. Toolbar visibility depends on ViewModelMode, this model's
' SelectedTabIndex and the parent ContactViewModel's selected tab. AfterUpdateUserCodeAsync resets
' the mode and refreshes the toolbar so that ShowToolBarTool is evaluated again.
#Region "Imports"

Imports System.Runtime.CompilerServices
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

#End Region

Partial Public Class PupilViewModel
    Implements IContactTypeViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityClientViewModel

#Region "Language defined variables"

    ''' <summary>
    ''' Read-only pass-through to a backing field. Nothing in this file raises PropertyChanged for
    ''' it, so bindings only see the value present when they read it.
    ''' </summary>
    Public ReadOnly Property MedicalDetails_SubHeading_Label As String
        Get
            Return _MedicalDetails_SubHeading_Label
        End Get
    End Property


    Public ReadOnly Property SchoolDetails_Heading_Label As String
        Get
            Return _SchoolDetails_Heading_Label
        End Get
    End Property

    Public ReadOnly Property SchoolDetails_SubHeading_Label As String
        Get
            Return _SchoolDetails_SubHeading_Label
        End Get
    End Property

#End Region

#Region "Activity link to this ViewModel"

    ''' <summary>
    ''' Hands activity children the same LeaveReasonLK list instance this pupil holds, so changes to
    ''' that list are visible through both properties.
    ''' </summary>
    Public ReadOnly Property ActivityLeaveReasonLK As List(Of LKLeaveReasonViewModel) Implements IPupilActivityParentViewModel.ActivityLeaveReasonLK
        Get
            Return LeaveReasonLK
        End Get
    End Property

    ''' <summary>
    ''' Same pass-through as above, for the service type lookup list.
    ''' </summary>
    Public ReadOnly Property ActivityServiceTypeLK As List(Of LKServiceTypeViewModel) Implements IPupilActivityParentViewModel.ActivityServiceTypeLK
        Get
            Return ServiceTypeLK
        End Get
    End Property

#End Region

#Region "Sub ViewModel Declarations"

    Private Property CloseFindContactAction As Action

    Private Property SaveFindContactAction As Action

    ''' <summary>
    ''' The setter raises PropertyChanged only when ChangePropertyValue reports a change, so
    ''' assigning the same collection again stays silent. ShowToolBarTool reads its CurrentLKModel
    ''' to decide whether SelectContact is enabled.
    ''' </summary>
    Property LKContactViewModelCollection As LKContactViewModelCollection
        Get
            Return m_LKContactViewModelCollection
        End Get
        Set(value As LKContactViewModelCollection)
            If Me.ChangePropertyValue(Of LKContactViewModelCollection)(m_LKContactViewModelCollection, value, "") Then
                RaisePropertyChanged("LKContactViewModelCollection")
            End If
        End Set
    End Property

    ReadOnly Property SelectContact_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("ExitFindContact_ToolTip", "Exit without changing")
        End Get
    End Property
#End Region

#Region "Implement UserCodeBase"

    ''' <summary>
    ''' The Activity tab is shown only while in ViewMode, so it hides during editing. Any other tab
    ''' name, including an empty or Nothing parameter (CStr gives an empty string), falls to Case
    ''' Else and is visible.
    ''' </summary>
    Public Overrides Function GetTabVisible(parameter As Object) As Boolean
        Select Case CStr(parameter)
            Case "Activity"
                Return ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
            Case Else
                Return True
        End Select
    End Function

#End Region


#Region "Establish Property modified Behaviour"


    ''' <summary>
    ''' The base runs first so its modification tracking is recorded before the pupil-specific
    ''' reactions below change further properties.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of T)(PropertyName As String, OldValue As T, Optional SetModified As Boolean = True)
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            ' Adult is included because UserCodeCheckVisibility hides SchoolYearOffset for adults,
            ' so toggling Adult must refresh the same dependent bindings as a DOB change.
            Case "DOB", "Adult"
                If DOB.HasValue Then
                    SchoolYearOffset = 0
                    ' SchoolYear is read once into a local so that the lookup match and the -9
                    ' test use the same value. FirstOrDefault leaves SchoolYear_SchoolYearLK as
                    ' Nothing when no available year has that key.
                    Dim DOBSchoolYear As Integer = SchoolYear
                    SchoolYear_SchoolYearLK = AvailableSchoolYearsLK.Where(Function(x) x.Key = DOBSchoolYear).FirstOrDefault
                    ' When SchoolYear comes back as -9, the offset is set to -9 too, rather than
                    ' left at the zero assigned above.
                    If DOBSchoolYear = -9 Then
                        SchoolYearOffset = -9
                    End If
                Else
                    SchoolYearOffset = 0
                End If
                ' These notifications fire on both branches, so clearing DOB also refreshes the
                ' offset controls, which then hide because UserCodeCheckVisibility needs
                ' DOB.HasValue.
                RaisePropertyChanged("SchoolYear_SchoolYearLK")
                RaisePropertyChanged("SchoolYearOffset")
                RaisePropertyChanged("SchoolYearOffset_Visible")
                RaisePropertyChanged("SchoolYearOffset_IsChecked")

                RaisePropertyChanged("Age_Visible")

            Case "Gender"
                ' Self-identify text is wiped once the chosen gender no longer calls for it, so
                ' stale text is not kept with the record. The visibility notification fires either
                ' way.
                If Not Gender_SelfIdentify Then
                    GenderSelfIdentify = ""
                End If
                RaisePropertyChanged("GenderSelfIdentify_Visible")
            Case "EthnicGroup"
                ' Mirrors the gender rule: free-text ethnicity is cleared when the selected group
                ' no longer allows self-identification.
                If Not EthnicGroup_SelfIdentify Then
                    EthnicitySelfIdentify = ""
                End If
                RaisePropertyChanged("EthnicitySelfIdentify_Visible")

            Case "BeenInCare"
                ' TimeInCare visibility depends on BeenInCare being "Y", so every BeenInCare edit
                ' must refresh it.
                RaisePropertyChanged("TimeInCare_Visible")

            Case "Contact2ID"
                ' IncludeInCorrespondence is shown only when a second contact is linked, so
                ' changing Contact2ID must refresh that flag's visibility.
                RaisePropertyChanged("Contact2IncludeInCorrespondence_Visible")
        End Select
    End Sub
#End Region


#Region "Decide which properties are visible"

    ''' <summary>
    ''' Names not listed return Notspecified, which leaves the decision to the default behaviour
    ''' instead of forcing a value.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "SchoolYearOffset"
                ' Worked cases: DOB set and Adult False gives Visible; DOB set and Adult True
                ' gives NotVisible; no DOB gives NotVisible whatever Adult is.
                Return If(DOB.HasValue,
                           If(Adult, TortenixCoreEnums.CheckVisibilityEnum.NotVisible, TortenixCoreEnums.CheckVisibilityEnum.Visible),
                           TortenixCoreEnums.CheckVisibilityEnum.NotVisible)

            Case "FSM"
                ' Each of these optional pupil fields is shown only when the matching switch in
                ' the current configuration is on.
                Return If(XperiosViewModel.CurrentConfiguration.UseFSM, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.NotVisible)
            Case "PupilPremium"
                Return If(XperiosViewModel.CurrentConfiguration.UsePupilPremium, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.NotVisible)
            Case "SEN"
                Return If(XperiosViewModel.CurrentConfiguration.UseSEN, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.NotVisible)
            Case "LookedAfterChild"
                Return If(XperiosViewModel.CurrentConfiguration.UseLAC, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.NotVisible)

            Case "BeenInCare"
                Return If(XperiosViewModel.CurrentConfiguration.UseHasBeenInCare, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.NotVisible)
            Case "TimeInCare"
                ' Both conditions must hold, and the comparison is exact. A BeenInCare of "N", "y"
                ' or an empty string hides TimeInCare even when the feature is enabled.
                Return If(XperiosViewModel.CurrentConfiguration.UseHasBeenInCare AndAlso BeenInCare = "Y", TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.NotVisible)

            Case "YoungCarer"
                Return If(XperiosViewModel.CurrentConfiguration.UseIsCarer, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.NotVisible)

            Case "NationalityCode"
                Return If(XperiosViewModel.CurrentConfiguration.UseNationality, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.NotVisible)

            Case "EthnicGroup"
                Return If(XperiosViewModel.CurrentConfiguration.UseEthnicGroups, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.NotVisible)

            Case "GenderSelfIdentify"
                Return If(Gender_SelfIdentify, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.NotVisible)
            Case "EthnicitySelfIdentify"
                Return If(EthnicGroup_SelfIdentify, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.NotVisible)

            ' Each consent date and its given flag appear together, only when that consent slot is
            ' enabled in configuration and a date has been recorded. An enabled slot with no date
            ' therefore stays hidden.
            Case "ConsentDate1", "ConsentGiven1"
                Return If(XperiosViewModel.CurrentConfiguration.PupilConsent1 AndAlso ConsentDate1.HasValue, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.NotVisible)
            Case "ConsentDate2", "ConsentGiven2"
                Return If(XperiosViewModel.CurrentConfiguration.PupilConsent2 AndAlso ConsentDate2.HasValue, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.NotVisible)
            Case "ConsentDate3", "ConsentGiven3"
                Return If(XperiosViewModel.CurrentConfiguration.PupilConsent3 AndAlso ConsentDate3.HasValue, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.NotVisible)
            Case "ConsentDate4", "ConsentGiven4"
                Return If(XperiosViewModel.CurrentConfiguration.PupilConsent4 AndAlso ConsentDate4.HasValue, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.NotVisible)
            Case "ConsentDate5", "ConsentGiven5"
                Return If(XperiosViewModel.CurrentConfiguration.PupilConsent5 AndAlso ConsentDate5.HasValue, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.NotVisible)
            Case "ConsentDate6", "ConsentGiven6"
                Return If(XperiosViewModel.CurrentConfiguration.PupilConsent6 AndAlso ConsentDate6.HasValue, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.NotVisible)

            Case "Contact2IncludeInCorrespondence"
                Return If(Contact2ID.HasValue, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.NotVisible)


            Case Else
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
        End Select
    End Function

#End Region

#Region "Set Labels"

    'Called by Model Panels to check if the default label needs modification
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        ' Returning True tells the caller to use FormattedValue. Returning False leaves
        ' FormattedValue untouched, so no override applies. Both contact relationship fields share
        ' one label.
        Select Case PropertyName
            Case "SchoolYearOffset"
                FormattedValue = "School Year"
            Case "Contact1ID"
                FormattedValue = "Primary Contact"
            Case "Contact1RelationshipType", "Contact2RelationshipType"
                FormattedValue = "Relationship"
            Case "Contact2ID"
                FormattedValue = "Second Contact"
            Case "Contact2IncludeInCorrespondence"
                FormattedValue = "Include In Correspondence"
            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Returns Nothing rather than an empty sequence, so callers receive Nothing for every list
    ''' type.
    ''' </summary>
    Public Overrides Function GetAvailableLK(Of ListType As ILKBaseViewModel)() As IEnumerable(Of ListType)
        Return Nothing
    End Function

#End Region

#Region "Toolbar Implementation"

    ''' <summary>
    ''' Appends four items to whatever ToolBarItems already holds and returns that same list. Each
    ''' item's visibility is a delegate into ShowToolBarTool, so it is worked out each time the
    ''' toolbar asks, not when the item is built.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddPupilSchool",
                                               .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddPupilSchool_ToolTip", "Add PupilSchool"),
                                               .ButtonPath = "AddSubsidy",
                                               .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddPupilSchool")
                                               })

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "DeletePupilSchool",
                                               .ToolBarToolTip = XperiosLanguage.GetLanguageString("DeletePupilSchool_ToolTip", "Delete PupilSchool"),
                                               .ButtonPath = "DeletePayScale",
                                               .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeletePupilSchool")
                                               })

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ExitFindContact",
                                               .ToolBarToolTip = XperiosLanguage.GetLanguageString("ExitFindContact_ToolTip", "Exit without changing"),
                                               .ButtonPath = "ExitWindow",
                                               .ToolBarItemVisibleAction = Function() ShowToolBarTool("ExitFindContact")
                                               })

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SelectContact",
                                               .ToolBarToolTip = XperiosLanguage.GetLanguageString("SelectContact_ToolTip", "Select Contact"),
                                               .ButtonPath = "SelectContact",
                                               .ToolBarItemVisibleAction = Function() ShowToolBarTool("SelectContact")
                                               })


        Return ToolBarItems
    End Function

    'We have to override here because user code does not know when we filter child lists.  We can repeat code from the base class.
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' Nothing is the "no opinion" result of this tri-state return, given when there is no
        ' parent contact to inspect.
        If IsNothing(ContactViewModel) Then Return Nothing

        Dim ReturnValue As Boolean?
        ' The base result only counts while the parent contact is on tab index 7. Otherwise every
        ' key starts as False. For example, with the parent on tab 3, AddPupilSchool starts False
        ' and never reaches the Nothing check below, so it stays hidden.
        ReturnValue = If(ContactViewModel.SelectedTabIndex <> 7, False, MyBase.ShowToolBarTool(ToolBarItemKey))

        Select Case ToolBarItemKey
            Case "ExitFindContact"
                ' These two keys ignore the starting value and depend only on being in FindContact
                ' mode. SelectContact also needs a current lookup item. With a Nothing collection,
                ' ?. yields Nothing, so the IsNot test gives False.
                ReturnValue = ViewModelMode = PupilViewModel.ViewModelModeEnum.FindContact
            Case "SelectContact"
                ReturnValue = ViewModelMode = PupilViewModel.ViewModelModeEnum.FindContact AndAlso LKContactViewModelCollection?.CurrentLKModel IsNot Nothing
        End Select

        'Override the Pupil Tabs
        Select Case SelectedTabIndex
            ' On the first pupil tab, SplitPupil follows the parent contact's debtor flag. On tab
            ' 1 (Activities), the record-editing keys and SplitPupil are always hidden.
            Case 0
                Select Case ToolBarItemKey
                    Case "SplitPupil"
                        ReturnValue = ContactViewModel.IsDebtor
                End Select
            Case 1 'Activities
                Select Case ToolBarItemKey
                    Case "EditRecord", "AddRecord", "DeleteRecord", "UndoRecord", "SplitPupil"
                        ReturnValue = False
                End Select
        End Select

        ' Reached with Nothing only when the parent is on tab 7 and nothing above set a value.
        ' Adding a school row then needs edit mode and MaintainPupil mode. Deleting one also needs
        ' a selected row.
        If ReturnValue Is Nothing Then
            'Now do sub Contact ViewModels
            Select Case SelectedTabIndex
                Case 0
                    Select Case ToolBarItemKey
                        Case "AddPupilSchool"
                            ReturnValue = (PupilSchoolViewModelCollection IsNot Nothing AndAlso ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso ViewModelMode = PupilViewModel.ViewModelModeEnum.MaintainPupil)
                        Case "DeletePupilSchool"
                            ReturnValue = (PupilSchoolViewModelCollection IsNot Nothing AndAlso PupilSchoolViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso ViewModelMode = PupilViewModel.ViewModelModeEnum.MaintainPupil)
                    End Select
            End Select
        End If
        Return ReturnValue
    End Function

    Public Overrides Function ShowFilterOnTool() As Boolean
        ' The On and Off buttons are mutually exclusive through FilterOn and appear only on tab 1.
        ' Turning the filter on also needs the activity collection to exist.
        Return Not FilterOn AndAlso SelectedTabIndex = 1 AndAlso PupilActivityViewModelCollection IsNot Nothing
    End Function

    Public Overrides Function ShowFilterOffTool() As Boolean
        Return FilterOn AndAlso SelectedTabIndex = 1
    End Function

    Public Overrides Sub SetFilter(Value As Boolean)
        FilterOn = Value
    End Sub

    Public Overrides Function ShowCommunicationTools(ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey
            Case "SendMail"
                ' If the pupil has their own email, the answer is True. If not, it is True only
                ' when a linked contact has a non-empty email. For example: empty pupil email,
                ' Contact1 linked with an empty email, Contact2 linked with an address gives True.
                Return If(ContactViewModel.Email = "", (Contact1ID.HasValue AndAlso Contact1ID_Email <> "") OrElse (Contact2ID.HasValue AndAlso Contact2ID_Email <> ""), True)
            Case "SendSMS"
                ' Same rule as SendMail, applied to the first mobile number of the pupil and of
                ' each linked contact.
                Return If(ContactViewModel.Mobile1 = "", (Contact1ID.HasValue AndAlso Contact1ID_Mobile1 <> "") OrElse (Contact2ID.HasValue AndAlso Contact2ID_Mobile1 <> ""), True)
            Case "Messaging"
                ' Both messaging options need an external contact ID on the parent. Messaging
                ' additionally needs the service to be available.
                Return ContactViewModel.ZendevioContactID.HasValue AndAlso XperiosViewModel.IsMessagingAvailable
            Case "SecureMessage"
                Return ContactViewModel.ZendevioContactID.HasValue
            Case "AddJournalEntry"
                Return True

        End Select
        ' Keys not listed return Nothing, leaving the decision to the caller.
        Return Nothing
    End Function

#End Region

#Region "Overrides for Synchronising and Displaying Contact data"

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        ' Pure pass-through to the base load. Any pupil-specific initialisation would go here.
        Return Await MyBase.InitialiseDataloadAsync()
    End Function



#End Region

#Region "CRUD behaviours"
    Public Overrides Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        ' Once the record has saved, the flyin panel closes, the mode returns to MaintainPupil
        ' and the toolbar is rebuilt to match the new mode.
        DisplayContainerViewModel.FlyinPanelShow = False

        'Clear down the contact View Model
        ViewModelMode = PupilViewModel.ViewModelModeEnum.MaintainPupil

        ' After this refresh, ExitFindContact and SelectContact evaluate False, because both
        ' require FindContact mode. The base task is returned without awaiting, so the caller
        ' awaits the base update itself.
        ToolbarCoordinator.RefreshToolbarOnce()
        Return MyBase.AfterUpdateUserCodeAsync()
    End Function



    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        ' Passes every command straight to the base. No pupil-specific commands are handled here.
        Return Await MyBase.ProcessCommandAsync(Param)

    End Function

    ''' <summary>
    ''' Public entry point that lets other code request the same toolbar refresh used after a save,
    ''' for example after changing ViewModelMode from outside.
    ''' </summary>
    Public Sub RefreshToolbar()
        ToolbarCoordinator.RefreshToolbarOnce()
    End Sub

#End Region

End Class
