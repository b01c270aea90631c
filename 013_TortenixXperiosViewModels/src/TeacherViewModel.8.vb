' Supplies the teacher screen's localised captions, change-notifying state for its child
' collections and tab indexes, and overrides of the base view model's hooks for view mode,
' visibility, property changes and the toolbar. Captions come from
' XperiosLanguage.GetLanguageString, given a key and default English text. A view-mode change is
' pushed down to the activity plan, contract and qualification collections before the base class
' handles it. DefineMenuToolBar registers buttons whose visibility is computed later by
' ShowToolBarTool, which first settles the generic record buttons by selected tab and then the
' tab-specific tools. InitialiseViewModel hooks the activity plan collection so that an academic
' year change can rebuild the dashboard in the background.
Imports System.ComponentModel
Imports System.Net.Http
Imports System.Security.Cryptography
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports SkiaSharp
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.DataProxy
Imports HtmlAgilityPack


Partial Public Class TeacherViewModel
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel

    ''' <summary>
    ''' Each caption below is looked up by key with a default text as the second argument, and the
    ''' lookup is repeated on every read because nothing is stored in the view model.
    ''' </summary>
    Public ReadOnly Property DBSEWC_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("DBSEWC_Header", "DBS & EWC Status etc.")
        End Get
    End Property

    Public ReadOnly Property Bio_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Bio_Header", "Bio")
        End Get
    End Property

    Public ReadOnly Property Qualifications_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Qualifications_Header", "Quals")
        End Get
    End Property

    ''' <summary>
    ''' Constant True, whatever the teacher's data or the current view mode.
    ''' </summary>
    Public ReadOnly Property QualificationsVisible As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property Contract_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Contract_Label", "Contract")
        End Get
    End Property

    Public ReadOnly Property Payclaims_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Payclaims_Label", "PayClaims")
        End Get
    End Property

    Public ReadOnly Property TabDiary_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabDiary_Label", "Diary")
        End Get
    End Property

    Public ReadOnly Property TabDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabDetail_Label", "Detail")
        End Get
    End Property

    Public ReadOnly Property TabActivity_Label As String
        Get
            ' Unlike its neighbours, this caption is looked up under the key "Activity" rather
            ' than a key named after the property, so it shares its text with any other lookup of
            ' that key.
            Return XperiosLanguage.GetLanguageString("Activity", "Activity")
        End Get
    End Property

    Public ReadOnly Property TabSkills_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabSkills_Label", "Skills")
        End Get
    End Property

    Public ReadOnly Property TabSummary_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabSummary_Label", "Summary")
        End Get
    End Property

    Public ReadOnly Property TabDashboard_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabDashboard_Label", "Dashboard")
        End Get
    End Property

    Public ReadOnly Property TabStatistics_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabStatistics_Label", "Statistics")
        End Get
    End Property

    Public ReadOnly Property TabWeekly_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabWeekly_Label", "Weekly")
        End Get
    End Property

    Public ReadOnly Property TabAnnual_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabAnnual_Label", "Annual")
        End Get
    End Property

    Public ReadOnly Property TabHighlights_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabHighlights_Label", "Highlights")
        End Get
    End Property

    Public ReadOnly Property TabContract_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabContract_Label", "Contract")
        End Get
    End Property

    Public ReadOnly Property TabSchedule_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabSchedule_Label", "Schedule")
        End Get
    End Property

    Public ReadOnly Property TabProfile_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("TabProfile_Header", "Profile")
        End Get
    End Property

    Public ReadOnly Property NoContracts_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("NoContracts_Label", "This teacher has no contracts defined.")
        End Get
    End Property

    ''' <summary>
    ''' Same setter pattern as the other writable properties here: the change notification is raised
    ''' only when ChangePropertyValue returns True.
    ''' </summary>
    Public Property HTMLSave As Boolean
        Get
            Return m_HTMLSave
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_HTMLSave, value, "") Then
                RaisePropertyChanged("HTMLSave")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Needs both the configuration switch and Area_Visible to be true; either one alone yields
    ''' False, and FacultyUsed_Visible below follows the same rule for faculties.
    ''' </summary>
    Public ReadOnly Property AreaUsed_Visible As Boolean
        Get
            Return XperiosViewModel.CurrentConfiguration.UseArea AndAlso Area_Visible
        End Get
    End Property

    Public ReadOnly Property FacultyUsed_Visible As Boolean
        Get
            Return XperiosViewModel.CurrentConfiguration.UseFaculty AndAlso Faculty_Visible
        End Get
    End Property

    Public ReadOnly Property TeacherContractsUsed_Visible As Boolean
        Get
            ' The If expression yields the configuration flag itself, so this mirrors
            ' UseTeacherContracts with no further condition.
            Return If(XperiosViewModel.CurrentConfiguration.UseTeacherContracts, True, False)
        End Get
    End Property

    Public ReadOnly Property TeacherContractsVisible As Boolean
        Get
            ' False both when the contract collection has not been created and when its filtered
            ' list is empty; only items that pass the current filter count.
            Return Me.TeacherContractViewModelCollection IsNot Nothing AndAlso Me.TeacherContractViewModelCollection.VmFilteredList.Count > 0
        End Get
    End Property

    Public Property TeacherPayClaimViewModelCollection As TeacherPayClaimViewModelCollection
        Get
            Return m_TeacherPayClaimViewModelCollection
        End Get
        Set(value As TeacherPayClaimViewModelCollection)
            If Me.ChangePropertyValue(m_TeacherPayClaimViewModelCollection, value, "") Then
                RaisePropertyChanged("TeacherPayClaimViewModelCollection")
            End If
        End Set
    End Property

    Public Property TeacherQualificationViewModelCollection As TeacherQualificationViewModelCollection
        Get
            Return m_TeacherQualificationViewModelCollection
        End Get
        Set(value As TeacherQualificationViewModelCollection)
            If Me.ChangePropertyValue(m_TeacherQualificationViewModelCollection, value, "") Then
                RaisePropertyChanged("TeacherQualificationViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Private, yet it still raises a change notification through the same path as the public
    ''' properties.
    ''' </summary>
    Private Property TeacherQualificationLoaded As Boolean
        Get
            Return m_TeacherQualificationLoaded
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_TeacherQualificationLoaded, value, "") Then
                RaisePropertyChanged("TeacherQualificationLoaded")
            End If
        End Set
    End Property

    Public Property TabSummaryIndex As Integer
        Get
            Return m_TabSummaryIndex
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(m_TabSummaryIndex, value, "") Then
                RaisePropertyChanged("TabSummaryIndex")
            End If
        End Set
    End Property

    Public Property TeacherScheduleSummaryList As List(Of TeacherContractViewModel.TeacherScheduleSummaryViewModel)
        Get
            Return _TeacherScheduleSummaryList
        End Get
        Set(value As List(Of TeacherContractViewModel.TeacherScheduleSummaryViewModel))
            ' Assigns directly, with no ChangePropertyValue call and no notification, so a bound
            ' view is not told when the list is replaced.
            _TeacherScheduleSummaryList = value
        End Set
    End Property

    Public Property TabContractIndex As Integer
        Get
            Return m_TabContractIndex
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(m_TabContractIndex, value, "") Then
                RaisePropertyChanged("TabContractIndex")
                ' After the index changes, the current contract's FTE summary is rebuilt; the ?.
                ' skips this when no contract is current, but TeacherContractViewModelCollection
                ' itself must already be set.
                Me.TeacherContractViewModelCollection.CurrentListViewModel?.BuildFTESummary()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Runs ahead of fetching an item; giving ActivityPlansLoaded a new empty list means no plan
    ''' Guid recorded for the previous item is carried into the next load, and IncludeDependantsMask
    ''' is set for that fetch.
    ''' </summary>
    Public Overrides Sub BeforeGetItem()
        'Clear lists
        ActivityPlanViewModelCollection.ActivityPlansLoaded = New List(Of Guid)
        IncludeDependantsMask = 3
    End Sub


#Region " Xperios ViewModel "

    ''' <summary>
    ''' Propagates the new ViewMode downward; each child collection is checked for Nothing, so a
    ''' collection that has not been created yet is simply skipped.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        If ActivityPlanViewModelCollection IsNot Nothing Then ActivityPlanViewModelCollection.ViewMode = ViewMode

        'Call Notifies for the toolbar buttons which have different visibilities depending on the mode.
        TeacherActivityViewModelCollection?.RaisePropertyChanged("EditItemVisible")


        If Me.TeacherContractViewModelCollection IsNot Nothing Then
            Me.TeacherContractViewModelCollection.ViewMode = Me.ViewMode
        End If
        If Me.TeacherQualificationViewModelCollection IsNot Nothing Then
            Me.TeacherQualificationViewModelCollection.ViewMode = Me.ViewMode
        End If

        ' The base runs last, so when it reacts the child collections already carry the new mode.
        MyBase.ViewModeChanged()
    End Sub

    ''' <summary>
    ''' Only the "Capabilities" tab is decided here; every other tab name goes to the base
    ''' implementation.
    ''' </summary>
    Public Overrides Function GetTabVisible(param As Object) As Boolean
        Dim TabName = CStr(param)

        Select Case TabName
            Case "Capabilities"
                ' Outside ViewMode the tab is always shown; in ViewMode it is shown only when the
                ' filtered teacher activities are not empty, so ViewMode with 0 items hides it
                ' while EditMode with 0 items shows it. OrElse means the collection is read only
                ' in ViewMode, where it must not be Nothing.
                Return CBool(ViewMode <> TortenixCoreEnums.ViewModeEnum.ViewMode OrElse TeacherActivityViewModelCollection.VmFilteredList.Count > 0)
            Case Else
                Return MyBase.GetTabVisible(param)
        End Select

    End Function

    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum

        Select Case PropertyName
            Case "EWCRegistrationCategory"
                ' With no expiry date the category is hidden outright; with a date the result is
                ' Notspecified rather than an explicit show, leaving the outcome to the caller's
                ' handling of that value.
                If EWCRegistrationExpires Is Nothing Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If

            Case Else
                Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select

    End Function

    ''' <summary>
    ''' Hook called after a property changes; only EWCRegistrationExpires gets extra handling, and
    ''' every property, that one included, still reaches the base call at the end.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        Select Case PropertyName
            Case "EWCRegistrationExpires"
                ' Clearing the expiry date also zeroes the category, so a hidden category does not
                ' keep an old value, and the _Visible notification lets bound views re-query its
                ' visibility.
                If EWCRegistrationExpires Is Nothing Then EWCRegistrationCategory = 0
                RaisePropertyChanged("EWCRegistrationCategory_Visible")
        End Select

        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
    End Sub

#End Region

#Region " Viewmodel management "

    ''' <summary>
    ''' The handler is attached before the base initialisation runs, so
    ''' ActivityPlanViewModelCollection must already exist at this point.
    ''' </summary>
    Public Overloads Overrides Sub InitialiseViewModel()
        'Add a handler to the parent activity plan collection, to rebuild the dashboard when the academic year changes.
        AddHandler Me.ActivityPlanViewModelCollection.PropertyValueChanged, Sub(sender, PropertyValueChangedEventArgs)
                                                                                Select Case PropertyValueChangedEventArgs.PropertyName
                                                                                    Case "AcademicYearNo"
                                                                                        ' Rebuilds only when tab 0 is selected, its
                                                                                        ' dashboard sub-tab index is 1 and a contract is
                                                                                        ' current; AndAlso means the contract collection is
                                                                                        ' read only after both index checks pass, and it
                                                                                        ' must then not be Nothing.
                                                                                        If Me.SelectedTabIndex = 0 AndAlso Me.TabDashboardIndex = 1 AndAlso Me.TeacherContractViewModelCollection.CurrentListViewModel IsNot Nothing Then
                                                                                            ' Task.Run puts the rebuild on the thread pool and
                                                                                            ' the handler does not wait for it, so the
                                                                                            ' property-change path returns at once while the
                                                                                            ' dashboard is rebuilt afterwards.
                                                                                            Task.Run(Async Function()
                                                                                                         Await Me.RebuildDashboard()
                                                                                                     End Function)
                                                                                        End If
                                                                                End Select
                                                                            End Sub

        MyBase.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Appends to the existing ToolBarItems list and returns that same list. Each visibility lambda
    ''' captures its own key and calls ShowToolBarTool when visibility is evaluated, not when the
    ''' item is added, so the answer follows the current tab and mode.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ToolBarItems.Add(New ToolBarItem With {
                             .ToolBarItemKey = "Sep1",
                             .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator
                         })

        'Teacher Contract
        ToolBarItems.Add(New ToolBarItem With {
                             .ToolBarItemKey = "AddContract",
                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddContract_ToolTip", "Add Contract"),
                             .ButtonPath = "AddContract",
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddContract")
                         })
        ToolBarItems.Add(New ToolBarItem With {
                             .ToolBarItemKey = "DeleteContract",
                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("DeleteContract_ToolTip", "Delete Contract"),
                             .ButtonPath = "DeleteContract",
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeleteContract")
                         })
        ' ButtonPath "RestoreRecord" differs from the key; visibility is still decided by the key
        ' "RestoreContract".
        ToolBarItems.Add(New ToolBarItem With {
                             .ToolBarItemKey = "RestoreContract",
                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("RestoreContract_ToolTip", "Restore Contract"),
                             .ButtonPath = "RestoreRecord",
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("RestoreContract")
                         })
        'Pay Scales
        ToolBarItems.Add(New ToolBarItem With {
                             .ToolBarItemKey = "AddPayScale",
                             .ButtonPath = "AddPayScale",
                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddTeacherPayScale_ToolTip", "Add Teacher PayScale"),
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddPayScale")
                         })

        ToolBarItems.Add(New ToolBarItem With {
                             .ToolBarItemKey = "DeletePayScale",
                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("DeleteTeacherPayScale_ToolTip", "Delete Teacher PayScale"),
                             .ButtonPath = "DeletePayScale",
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeletePayScale")
                         })
        'FTE
        ToolBarItems.Add(New ToolBarItem With {
                             .ToolBarItemKey = "AddFTE",
                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddFTE_ToolTip", "Add FTE"),
                             .ButtonPath = "AddFTE",
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddFTE")
                         })

        ToolBarItems.Add(New ToolBarItem With {
                             .ToolBarItemKey = "DeleteFTE",
                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("DeleteFTE_ToolTip", "Delete FTE"),
                             .ButtonPath = "DeleteFTE",
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeleteFTE")
                         })

        'Seperator - For Capability
        ToolBarItems.Add(New ToolBarItem With {
                             .ToolBarItemKey = "Sep1",
                             .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator
                         })


        ' Same split here: the button paths name qualifications, while ShowToolBarTool is asked
        ' about "AddCapability" and "DeleteCapability".
        ToolBarItems.Add(New ToolBarItem With {
                             .ToolBarItemKey = "AddCapability",
                             .ButtonPath = "AddQualification",
                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddTeacherCapability_ToolTip", "Add Teacher Capability"),
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddCapability")
                         })

        ToolBarItems.Add(New ToolBarItem With {
                             .ToolBarItemKey = "DeleteCapability",
                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("DeleteTeacherCapability_ToolTip", "Delete Teacher Capability"),
                             .ButtonPath = "DeleteQualification",
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeleteCapability")
                         })

        ToolBarItems.Add(New ToolBarItem With {
                             .ToolBarItemKey = "ViewActivityReport",
                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("ViewActivityReport_ToolTip", "Activity Report"),
                             .ButtonPath = "ViewActivityReport",
                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("ViewActivityReport")
                         })

        Return ToolBarItems
    End Function

    ''' <summary>
    ''' Works in two passes. The first, keyed on SelectedTabIndex, settles the generic record
    ''' buttons; any key it does not match leaves the result at Nothing and falls to the second pass
    ''' for tab-specific tools. A key matched by neither pass returns Nothing on tabs 4 and 5, and
    ''' False on tabs other than 2, 4 and 5.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' Assigning to the function name sets its implicit return value; starting at Nothing is
        ' what lets HasValue below tell whether the first pass decided the key.
        ShowToolBarTool = Nothing
        Select Case SelectedTabIndex
            ' On tabs 2 and 3 the edit, add, delete and undo buttons are always hidden; View
            ' appears only in EditMode with no unsaved modification.
            Case 2 'PayClaim
                Select Case ToolBarItemKey
                    Case "EditRecord", "AddRecord", "DeleteRecord", "UndoRecord" : Return False
                    Case "ViewRecord" : Return CBool(ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Modified = False)
                End Select
            Case 3
                Select Case ToolBarItemKey
                    Case "EditRecord", "AddRecord", "DeleteRecord", "UndoRecord" : Return False
                    Case "ViewRecord" : Return CBool(ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Modified = False)
                End Select
            Case Else
                Select Case ToolBarItemKey
                    Case "AddRecord", "DeleteRecord", "UndoRecord" : Return False
                    ' On every other tab Add, Delete and Undo stay hidden, Edit is offered in
                    ' ViewMode and View in EditMode once nothing is modified, so the two buttons
                    ' swap as the mode changes.
                    Case "EditRecord" : Return CBool(ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode)
                    Case "ViewRecord" : Return CBool(ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Modified = False)
                End Select
        End Select

        'Falls through to here if the tool was not processed by a select/case
        If Not ShowToolBarTool.HasValue Then
            Select Case SelectedTabIndex
                Case 4 'Contract
                    Select Case ToolBarItemKey
                        ' FTE tools apply only to a current contract whose basis is Hours, and
                        ' DeleteFTE additionally needs a current FTE row; for example, an Hours
                        ' contract in EditMode with no FTE selected shows AddFTE but not
                        ' DeleteFTE.
                        Case "AddFTE" : Return CBool(SelectedTabIndex = 4 AndAlso
                                                     ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso
                                                     TeacherContractViewModelCollection IsNot Nothing AndAlso
                                                     TeacherContractViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso
                                                     TeacherContractViewModelCollection.CurrentListViewModel.TeachingContract_ContractBasis = ContractBasisEnum.Hours)
                        Case "DeleteFTE" : Return CBool(SelectedTabIndex = 4 AndAlso
                                                     ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso
                                                     TeacherContractViewModelCollection IsNot Nothing AndAlso
                                                     TeacherContractViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso
                                                     TeacherContractViewModelCollection.CurrentListViewModel.TeachingContract_ContractBasis = ContractBasisEnum.Hours AndAlso
                                                     TeacherContractViewModelCollection.CurrentListViewModel.TeacherContractFTEViewModelCollection IsNot Nothing AndAlso
                                                     TeacherContractViewModelCollection.CurrentListViewModel.TeacherContractFTEViewModelCollection.CurrentListViewModel IsNot Nothing)
                        Case "AddContract" : Return CBool(SelectedTabIndex = 4 AndAlso
                                                     ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode)
                        ' Archive decides between the two: a value converting to 0 shows Delete
                        ' and any other value shows Restore, so for a current contract in EditMode
                        ' exactly one of them is offered. Both read the contract collection
                        ' without a Nothing check, so it must exist on this tab.
                        Case "DeleteContract" : Return CBool(SelectedTabIndex = 4 AndAlso
                                                     ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso
                                                     TeacherContractViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso
                                                     CInt(TeacherContractViewModelCollection.CurrentListViewModel.Archive) = 0)
                        Case "RestoreContract" : Return CBool(SelectedTabIndex = 4 AndAlso
                                                     ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso
                                                     TeacherContractViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso
                                                     TeacherContractViewModelCollection.CurrentListViewModel.Archive)
                        ' The pay scale tools mirror the FTE tools: they need a contract whose
                        ' basis is anything but Hours, so AddFTE and AddPayScale are never offered
                        ' together for the same contract.
                        Case "AddPayScale"
                            ' Presetting False means that when the condition below fails, the
                            ' function ends with False rather than Nothing.
                            ShowToolBarTool = False
                            If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso
                                 TeacherContractViewModelCollection IsNot Nothing AndAlso
                                 TeacherContractViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso
                                 TeacherContractViewModelCollection.CurrentListViewModel.TeachingContract_ContractBasis <> ContractBasisEnum.Hours Then
                                Return True
                            End If
                        Case "DeletePayScale"
                            ShowToolBarTool = False
                            If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso
                                 TeacherContractViewModelCollection IsNot Nothing AndAlso
                                 TeacherContractViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso
                                 TeacherContractViewModelCollection.CurrentListViewModel.TeachingContract_ContractBasis <> ContractBasisEnum.Hours AndAlso
                                 TeacherContractViewModelCollection.CurrentListViewModel.TeacherPayScaleViewModelCollection IsNot Nothing AndAlso
                                 TeacherContractViewModelCollection.CurrentListViewModel.TeacherPayScaleViewModelCollection.CurrentListViewModel IsNot Nothing Then
                                Return True
                            End If
                        ' Reached only on tab 4 and shown only in ViewMode, whereas the contract
                        ' tools above all need EditMode.
                        Case "ViewActivityReport"
                            Return CBool(ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode)
                    End Select
                Case 5 'Capabilities
                    Select Case ToolBarItemKey
                        ' The capability tools also require TabProfileIndex 1, so on tab 5 with
                        ' any other profile sub-tab both return False.
                        Case "AddCapability" : Return CBool(TabProfileIndex = 1 AndAlso ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode)
                        Case "DeleteCapability" : Return CBool(TabProfileIndex = 1 AndAlso
                                                                   ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso
                                                                   TeacherActivityViewModelCollection.CurrentListViewModel IsNot Nothing)
                    End Select
                Case 2
                    ' Tab 2 keys not settled in the first pass are delegated to the activity plan
                    ' collection's tuition-applicant logic.
                    Return ActivityPlanViewModelCollection.ShowTuitionApplicantToolBarTool(ToolBarItemKey)
                Case Else
                    Return False
            End Select
        End If
    End Function

    ''' <summary>
    ''' Decides the communication buttons from the linked ContactViewModel; an unknown key returns
    ''' Nothing.
    ''' </summary>
    Public Overrides Function ShowCommunicationTools(ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey
            Case "SendMail"
                ' VB string comparison treats Nothing as equal to "", so a missing address counts
                ' as empty; either the personal or the work address is enough, and Or evaluates
                ' both sides.
                Return CBool(ContactViewModel.Email <> "" Or ContactViewModel.WorkEmail <> "")
            Case "SendSMS"
                Return CBool(ContactViewModel.Mobile1 <> "" Or ContactViewModel.Mobile2 <> "")
            Case "Messaging"
                ' Messaging needs both a ZendevioContactID and messaging being available;
                ' SecureMessage below checks the ID alone, so it can show when Messaging does not.
                Return CBool(ContactViewModel.ZendevioContactID IsNot Nothing AndAlso XperiosViewModel.IsMessagingAvailable)
            Case "SecureMessage"
                Return ContactViewModel.ZendevioContactID IsNot Nothing
            Case "AddJournalEntry"
                ' Offered regardless of the contact's details.
                Return True
            Case Else
                Return Nothing
        End Select
    End Function


#End Region

End Class
