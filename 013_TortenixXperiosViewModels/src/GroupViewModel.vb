' Exposes one group record to data binding: a set of lookup-backed Guid fields, two age bounds and
' two enum pickers, each with a label, visibility flag and tooltip that the UI binds to. Every
' value getter reads in the same order: design mode first, then the editable ItemModel, then
' LKGroupViewModel by column name, and otherwise Nothing. Setters write only into ItemModel,
' through ChangePropertyValue and then PropertyModified. They raise change notifications for the
' value and for the companion properties that depend on it, so bound controls re-read them. The
' nullable Guid fields also get an _IsChecked switch, which clears the value or seeds it from the
' first available lookup entry.
Imports Tortenix.Xperios.Core
Imports TortenixModels = Tortenix.Xperios.Models

Partial Public Class GroupViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

    ''' <summary>
    ''' Child collections and a parent GroupViewModel reference that other members of this partial
    ''' class work with; nothing in this part reads or assigns them.
    ''' </summary>
    Private _GroupSubjectViewModelCollection As GroupSubjectViewModelCollection
    Private _ParentExtractViewModel As GroupViewModel
    ''' <summary>
    ''' One list of lookup view models per lookup kind, each kept as a List so code can index it.
    ''' </summary>
    Private _ActivityLevelLK As List(Of LKActivityLevelViewModel)
    Private _ActivityRateLK As List(Of LKActivityRateViewModel)
    Private _ActivitySectionLK As List(Of LKActivitySectionViewModel)
    Private _CentreLK As List(Of LKCentreViewModel)
    Private _DepartmentLK As List(Of LKDepartmentViewModel)
    Private _GenreLK As List(Of LKGenreViewModel)
    Private _LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Private _TortenixFormLK As List(Of LKTortenixFormViewModel)
    Private _ReportDisciplineLK As List(Of LKReportDisciplineViewModel)
    Private _ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Private _SubjectLK As List(Of LKSubjectViewModel)
    Private _TeacherLK As List(Of LKTeacherViewModel)
    Private _VATCodeLK As List(Of LKVATCodeViewModel)
    Private _LeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Private _RemissionLK As List(Of LKRemissionViewModel)
    Private _BursaryLK As List(Of LKBursaryViewModel)
    Private _AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private _AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
    Private _UserLK As List(Of LKUserViewModel)
    Private _EthnicGroupLK As List(Of LKEthnicGroupViewModel)


    ''' <summary>
    ''' Holds the chosen entry for each lookup-backed Guid field. The names pair the Guid property
    ''' with its lookup kind; for example, m_AdditionalInformationForm_TortenixFormLK goes with
    ''' AdditionalInformationForm, whose choices come from the Tortenix form lookup.
    ''' </summary>
    Private m_ActivityLevel_ActivityLevelLK As LKActivityLevelViewModel
    Private m_ActivityRate_ActivityRateLK As LKActivityRateViewModel
    Private m_ActivitySection_ActivitySectionLK As LKActivitySectionViewModel
    Private m_CentreID_CentreLK As LKCentreViewModel
    Private m_Department_DepartmentLK As LKDepartmentViewModel
    Private m_Genre_GenreLK As LKGenreViewModel
    Private m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
    Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
    Private m_ReportDiscipline_ReportDisciplineLK As LKReportDisciplineViewModel
    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Private m_TeacherID_TeacherLK As LKTeacherViewModel
    Private m_VATCode_VATCodeLK As LKVATCodeViewModel
    Private m_PupilActivityLoaded As Boolean
    Private m_GroupMemberViewModelCollection As PupilActivityViewModelCollection
    Private m_SelectedLKSubjectViewModel As LKSubjectViewModel
    Private m_StatisticsViewModel As System.AssemblyLoadEventArgs
    Private m_MembersSelectedTabIndex As Integer
    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
    Private m_DiaryViewModelCollection As DiaryViewModelCollection
    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection
    Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
    Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection

#Region " Combo box / Enum accessor "

    ''' <summary>
    ''' Builds key/text pairs for the EvidenceRequired combo box from CoreFunctions.GetEnumList.
    ''' They are ordered by display text rather than by numeric key, so the list comes out
    ''' alphabetical. The query is deferred and runs again on every read.
    ''' </summary>
    Public ReadOnly Property EvidenceRequiredEnums As IEnumerable(Of KeyValuePair(Of TortenixModels.GroupModel.EvidenceRequiredEnum, String))
        Get
            Return (From m In CoreFunctions.GetEnumList(Of TortenixModels.GroupModel.EvidenceRequiredEnum)() Order By m.Value)
        End Get
    End Property

    ''' <summary>
    ''' Two-way selection for the EvidenceRequired combo box, which maps between the enum pairs and
    ''' the stored EvidenceRequired value.
    ''' </summary>
    Public Property SelectedEvidenceRequired As KeyValuePair(Of TortenixModels.GroupModel.EvidenceRequiredEnum, String)
        Get
            ' Finds the pair whose key equals the stored value. If EvidenceRequired has no value,
            ' or no key matches, FirstOrDefault gives the default pair: the enum's zero key with
            ' Nothing as its text.
            Return EvidenceRequiredEnums.Where(Function(x) EvidenceRequired.HasValue AndAlso x.Key = EvidenceRequired.Value).FirstOrDefault()
        End Get
        Set(value As KeyValuePair(Of TortenixModels.GroupModel.EvidenceRequiredEnum, String))
            ' Stores the key as its Integer value. Every pair carries a key, so assigning through
            ' this property always sets a value and never clears EvidenceRequired.
            EvidenceRequired = CType(value.Key, Integer)
        End Set
    End Property

    ''' <summary>
    ''' Same sorted key/text list as EvidenceRequiredEnums, built for the OverCapacityOption enum.
    ''' </summary>
    Public ReadOnly Property OverCapacityOptionEnums As IEnumerable(Of KeyValuePair(Of TortenixModels.GroupModel.OverCapacityOptionEnum, String))
        Get
            Return (From m In CoreFunctions.GetEnumList(Of TortenixModels.GroupModel.OverCapacityOptionEnum)() Order By m.Value)
        End Get
    End Property

    ''' <summary>
    ''' Read-only: the combo box can show the current choice, but a change has to be written to
    ''' OverCapacityOption directly. An unset or unmatched value gives the default pair, as with
    ''' SelectedEvidenceRequired.
    ''' </summary>
    Public ReadOnly Property SelectedOverCapacityOption As KeyValuePair(Of TortenixModels.GroupModel.OverCapacityOptionEnum, String)
        Get
            Return OverCapacityOptionEnums.Where(Function(x) OverCapacityOption.HasValue AndAlso x.Key = OverCapacityOption.Value).FirstOrDefault()
        End Get
    End Property

#End Region

#Region " Properties Accessor "

#Region " ActivityLevel "

    ''' <summary>
    ''' The attribute names table tblGroup and column ActivityLevel. The getter takes ItemModel's
    ''' value when there is one; otherwise it falls back to the LKGroupViewModel row, read
    ''' generically by the column name string. That string must match the column exactly.
    ''' </summary>
    <VSEditor("tblGroup", "ActivityLevel")>
    Public Property ActivityLevel As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Not (ItemModel) Is Nothing) Then
                Return ItemModel.ActivityLevel
            ElseIf (Not (LKGroupViewModel) Is Nothing) Then
                Return LKGroupViewModel.GetValue(Of System.Guid?)("ActivityLevel")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Guid?)
            ' With no ItemModel, for example when only LKGroupViewModel is present, the assignment
            ' is dropped silently and no notification is raised.
            If (Not (ItemModel) Is Nothing) Then
                ' Captured before ChangePropertyValue runs so PropertyModified still receives the
                ' value the field held before this assignment.
                Dim oldValue As System.Guid? = ItemModel.ActivityLevel

                ' The visibility and lookup-selection notifications go out only on a real change.
                ' Visibility in View mode depends on whether a value is present, and the lookup
                ' selector has to follow a Guid set directly.
                If ChangePropertyValue(ItemModel.ActivityLevel, value, "ActivityLevel") = True Then
                    RaisePropertyChanged("ActivityLevel")
                    RaisePropertyChanged("ActivityLevel_Visible")
                    RaisePropertyChanged("ActivityLevel_ActivityLevelLK")
                End If
                ' Runs whether or not ChangePropertyValue reported a change, so modification
                ' tracking sees every assignment made while ItemModel exists.
                PropertyModified("ActivityLevel", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills FieldLabel through its argument and returns True when a user-defined
    ''' label exists. Otherwise the label comes from the language table, with "Activity Level" as
    ''' the fallback text.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_Label As String
        Get
            Dim FieldLabel As String = ""
            If UserGetLabelDsc("ActivityLevel", FieldLabel) = False Then
                FieldLabel = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return FieldLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox that mirrors whether ActivityLevel has a value; it stores no state of its own.
    ''' </summary>
    Public Property ActivityLevel_IsChecked As Boolean
        Get
            Return ActivityLevel.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Taken before the value is cleared or seeded, so PropertyModified reports the
            ' checkbox state as it was before this assignment.
            Dim oldValue As Boolean = ActivityLevel.HasValue
            If value = False Then
                ActivityLevel = Nothing
            Else
                ' With no lookup entries the user gets a message and ActivityLevel stays empty, so
                ' the getter keeps returning False even though the box was ticked.
                If Me.AvailableActivityLevelLK.Count = 0 Then
                    Me.DisplayMessage("Select " + ActivityLevel_Label, "No 'Activity Levels' found. Please close this form and define at least one 'Activity Level' in order to select this option")
                Else
                    ' Checking the box picks the first available entry as the default. For
                    ' example, with three levels available, the one at index 0 becomes the
                    ' selection.
                    ActivityLevel_ActivityLevelLK = Me.AvailableActivityLevelLK(0)
                    Me.RaisePropertyChanged("ActivityLevel_ActivityLevelLK")
                End If
            End If
            ' Raised on every path, including the one where nothing changed. The bound checkbox
            ' then re-reads the getter, so it un-ticks itself when no lookup entry could be
            ' chosen.
            Me.RaisePropertyChanged("ActivityLevel_IsChecked")
            Me.RaisePropertyChanged("ActivityLevel_Visible")
            PropertyModified("ActivityLevel_IsChecked", oldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' A user visibility rule of Hide or Show wins outright. With Notspecified, View mode hides the
    ''' field only while ActivityLevel is Nothing, and every other view mode shows it. For example,
    ''' in View mode with no level set the result is False; in edit modes it is True.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If ActivityLevel Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only for a CheckVisibilityEnum value that none of the cases above handles;
            ' such a field is hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' UserDefinedToolTip returns an empty string when no user tooltip exists, and that triggers
    ''' the language-table lookup under the key "ActivityLevel_ToolTip".
    ''' </summary>
    Public ReadOnly Property ActivityLevel_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ActivityLevel")
            If (ToolTip = "") Then
                ToolTip = XperiosLanguage.GetLanguageString("ActivityLevel_ToolTip", "Enter Activity Level")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " ActivityRate "

    ''' <summary>
    ''' Reads in the same order as ActivityLevel: ItemModel first, then column "ActivityRate" of
    ''' LKGroupViewModel.
    ''' </summary>
    <VSEditor("tblGroup", "ActivityRate")>
    Public Property ActivityRate As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Not (ItemModel) Is Nothing) Then
                Return ItemModel.ActivityRate
            ElseIf (Not (LKGroupViewModel) Is Nothing) Then
                Return LKGroupViewModel.GetValue(Of System.Guid?)("ActivityRate")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Guid?)
            ' Writes need ItemModel; without it the rate cannot be changed through this view
            ' model.
            If (Not (ItemModel) Is Nothing) Then
                Dim oldValue As System.Guid? = ItemModel.ActivityRate

                ' Raising ActivityRate_ActivityRateLK alongside the Guid keeps the lookup selector
                ' showing the entry that matches the newly stored rate.
                If ChangePropertyValue(ItemModel.ActivityRate, value, "ActivityRate") = True Then
                    RaisePropertyChanged("ActivityRate")
                    RaisePropertyChanged("ActivityRate_Visible")
                    RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
                ' The pre-change rate goes to PropertyModified even when the value did not
                ' actually change.
                PropertyModified("ActivityRate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim FieldLabel As String = ""
            ' A user-defined label takes precedence over the localized "Activity Rate".
            If UserGetLabelDsc("ActivityRate", FieldLabel) = False Then
                FieldLabel = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return FieldLabel
        End Get
    End Property

    ''' <summary>
    ''' Ticked exactly when ActivityRate holds a value. Unticking clears it; ticking seeds it from
    ''' AvailableActivityRateLK.
    ''' </summary>
    Public Property ActivityRate_IsChecked As Boolean
        Get
            Return ActivityRate.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = ActivityRate.HasValue
            If value = False Then
                ActivityRate = Nothing
            Else
                ' An empty rate lookup blocks the tick and shows a message naming the field by its
                ' current label.
                If Me.AvailableActivityRateLK.Count = 0 Then
                    Me.DisplayMessage("Select " + ActivityRate_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
                Else
                    ' Index 0 of the available rates becomes the default; the order of
                    ' AvailableActivityRateLK decides which rate that is.
                    ActivityRate_ActivityRateLK = Me.AvailableActivityRateLK(0)
                    Me.RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
            End If
            ' Both notifications fire on every path, so the UI re-reads the checkbox and
            ' visibility even when the tick was refused.
            Me.RaisePropertyChanged("ActivityRate_IsChecked")
            Me.RaisePropertyChanged("ActivityRate_Visible")
            PropertyModified("ActivityRate_IsChecked", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            ' In View mode, with no user override, an empty rate is hidden; other modes always
            ' show it.
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If ActivityRate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            ' Fallback for any visibility value not matched above.
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ToolTip As String
        Get
            ' An empty user tooltip falls back to the "ActivityRate_ToolTip" language entry.
            Dim ToolTip As String = UserDefinedToolTip("ActivityRate")
            If (ToolTip = "") Then
                ToolTip = XperiosLanguage.GetLanguageString("ActivityRate_ToolTip", "Enter Activity Rate")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " ActivitySection "

    ''' <summary>
    ''' Same read order as the other lookup fields, using column "ActivitySection" on the
    ''' LKGroupViewModel fallback.
    ''' </summary>
    <VSEditor("tblGroup", "ActivitySection")>
    Public Property ActivitySection As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Not (ItemModel) Is Nothing) Then
                Return ItemModel.ActivitySection
            ElseIf (Not (LKGroupViewModel) Is Nothing) Then
                Return LKGroupViewModel.GetValue(Of System.Guid?)("ActivitySection")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Guid?)
            ' Read-only in effect when no ItemModel is loaded, because the whole setter body is
            ' skipped.
            If (Not (ItemModel) Is Nothing) Then
                Dim oldValue As System.Guid? = ItemModel.ActivitySection

                ' On a change, the section value, its visibility and the
                ' ActivitySection_ActivitySectionLK selector are all re-announced to bindings.
                If ChangePropertyValue(ItemModel.ActivitySection, value, "ActivitySection") = True Then
                    RaisePropertyChanged("ActivitySection")
                    RaisePropertyChanged("ActivitySection_Visible")
                    RaisePropertyChanged("ActivitySection_ActivitySectionLK")
                End If
                ' Modification is recorded with the value held before ChangePropertyValue ran.
                PropertyModified("ActivitySection", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivitySection_Label As String
        Get
            Dim FieldLabel As String = ""
            ' The label can be overridden per user; otherwise "Activity Section" comes from the
            ' language table.
            If UserGetLabelDsc("ActivitySection", FieldLabel) = False Then
                FieldLabel = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return FieldLabel
        End Get
    End Property

    ''' <summary>
    ''' A nullable field exposed as a checkbox: HasValue drives the tick. Clearing sets the section
    ''' to Nothing, which goes through the ActivitySection setter and its notifications.
    ''' </summary>
    Public Property ActivitySection_IsChecked As Boolean
        Get
            Return ActivitySection.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = ActivitySection.HasValue
            If value = False Then
                ActivitySection = Nothing
            Else
                ' Without any available sections, the message explains why the option cannot be
                ' ticked and the value stays unset.
                If Me.AvailableActivitySectionLK.Count = 0 Then
                    Me.DisplayMessage("Select " + ActivitySection_Label, "No 'Activity Sections' found. Please close this form and define at least one 'Activity Section' in order to select this option")
                Else
                    ' Ticking with sections available selects the first one as a starting choice.
                    ActivitySection_ActivitySectionLK = Me.AvailableActivitySectionLK(0)
                    Me.RaisePropertyChanged("ActivitySection_ActivitySectionLK")
                End If
            End If
            ' These notifications fire even when the tick was refused, so the checkbox falls back
            ' to reflecting the still-empty value.
            Me.RaisePropertyChanged("ActivitySection_IsChecked")
            Me.RaisePropertyChanged("ActivitySection_Visible")
            PropertyModified("ActivitySection_IsChecked", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property ActivitySection_Visible As Boolean
        Get
            ' The user override is checked first; an unspecified override falls back to View mode,
            ' where an empty section is hidden.
            Select Case UserCodeCheckVisibility("ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If ActivitySection Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            ' Any visibility value not handled above hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ToolTip As String
        Get
            ' The user tooltip is used when it is non-empty; otherwise the localized
            ' "ActivitySection_ToolTip" text.
            Dim ToolTip As String = UserDefinedToolTip("ActivitySection")
            If (ToolTip = "") Then
                ToolTip = XperiosLanguage.GetLanguageString("ActivitySection_ToolTip", "Enter Activity Section")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " AdditionalInformationForm "

    ''' <summary>
    ''' Unlike the other Guid fields, this one is named for the data it holds rather than for its
    ''' lookup. Reads still go ItemModel first, then column "AdditionalInformationForm".
    ''' </summary>
    <VSEditor("tblGroup", "AdditionalInformationForm")>
    Public Property AdditionalInformationForm As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Not (ItemModel) Is Nothing) Then
                Return ItemModel.AdditionalInformationForm
            ElseIf (Not (LKGroupViewModel) Is Nothing) Then
                Return LKGroupViewModel.GetValue(Of System.Guid?)("AdditionalInformationForm")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Guid?)
            ' Ignored unless an ItemModel is present.
            If (Not (ItemModel) Is Nothing) Then
                Dim oldValue As System.Guid? = ItemModel.AdditionalInformationForm

                ' The selector notification uses the TortenixFormLK suffix, matching the lookup
                ' this field is chosen from rather than the field's own name.
                If ChangePropertyValue(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") = True Then
                    RaisePropertyChanged("AdditionalInformationForm")
                    RaisePropertyChanged("AdditionalInformationForm_Visible")
                    RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If
                ' Records the prior form Guid for change tracking on every assignment made with an
                ' ItemModel.
                PropertyModified("AdditionalInformationForm", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim FieldLabel As String = ""
            ' Falls back to the localized "Additional Information Form" when no user label is
            ' defined.
            If UserGetLabelDsc("AdditionalInformationForm", FieldLabel) = False Then
                FieldLabel = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return FieldLabel
        End Get
    End Property

    Public Property AdditionalInformationForm_IsChecked As Boolean
        Get
            Return AdditionalInformationForm.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Captured first so the recorded old state reflects the checkbox before clearing or
            ' seeding.
            Dim oldValue As Boolean = AdditionalInformationForm.HasValue
            If value = False Then
                AdditionalInformationForm = Nothing
            Else
                ' The additional information form draws its choices from the Tortenix form lookup,
                ' so that list's availability gates checking this option.
                If Me.AvailableTortenixFormLK.Count = 0 Then
                    ' The message names the Tortenix form lookup, because that list is the one
                    ' that must be non-empty.
                    Me.DisplayMessage("Select " + AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
                Else
                    ' The first Tortenix form becomes the default choice when the box is checked.
                    AdditionalInformationForm_TortenixFormLK = Me.AvailableTortenixFormLK(0)
                    Me.RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If
            End If
            ' Fired on every path so the checkbox re-reads HasValue and reverts if no form could
            ' be chosen.
            Me.RaisePropertyChanged("AdditionalInformationForm_IsChecked")
            Me.RaisePropertyChanged("AdditionalInformationForm_Visible")
            PropertyModified("AdditionalInformationForm_IsChecked", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            ' In View mode the form field disappears when no form is set; in other modes it shows
            ' unless a user rule hides it.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If AdditionalInformationForm Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            ' Hides the field for any visibility value not matched above.
            Return False
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_ToolTip As String
        Get
            ' An empty user tooltip falls back to "AdditionalInformationForm_ToolTip".
            Dim ToolTip As String = UserDefinedToolTip("AdditionalInformationForm")
            If (ToolTip = "") Then
                ToolTip = XperiosLanguage.GetLanguageString("AdditionalInformationForm_ToolTip", "Enter Additional Information Form")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " AgeFrom "

    ''' <summary>
    ''' Non-nullable Byte, so the age is limited to 0 to 255 and has no _IsChecked switch. In design
    ''' mode the getter returns 1 without touching either model.
    ''' </summary>
    <VSEditor("tblGroup", "AgeFrom")>
    Public Property AgeFrom As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf (Not (ItemModel) Is Nothing) Then
                Return ItemModel.AgeFrom
            ElseIf (Not (LKGroupViewModel) Is Nothing) Then
                Return LKGroupViewModel.GetValue(Of Byte)("AgeFrom")
            Else
                ' Nothing converted to Byte is 0, so with neither model present the age reads as 0
                ' rather than as unset.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Byte)
            ' The setter does not compare AgeFrom with AgeTo; each bound is stored independently
            ' of the other.
            If (Not (ItemModel) Is Nothing) Then
                Dim oldValue As Byte = ItemModel.AgeFrom

                ' Only AgeFrom itself is re-announced, because its visibility does not depend on
                ' the value.
                If ChangePropertyValue(ItemModel.AgeFrom, value, "AgeFrom") = True Then
                    RaisePropertyChanged("AgeFrom")
                End If
                ' Called on every assignment while ItemModel exists, with the age held before the
                ' change.
                PropertyModified("AgeFrom", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AgeFrom_Label As String
        Get
            Dim FieldLabel As String = ""
            ' A user label takes priority over the localized "Age From".
            If UserGetLabelDsc("AgeFrom", FieldLabel) = False Then
                FieldLabel = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If
            Return FieldLabel
        End Get
    End Property

    Public ReadOnly Property AgeFrom_Visible As Boolean
        Get
            ' Only a user Hide rule can hide this field: both view-mode branches return True,
            ' because a Byte is never empty.
            Select Case UserCodeCheckVisibility("AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only for an unmatched visibility value.
            Return False
        End Get
    End Property

    Public ReadOnly Property AgeFrom_ToolTip As String
        Get
            ' An empty user tooltip falls back to "AgeFrom_ToolTip".
            Dim ToolTip As String = UserDefinedToolTip("AgeFrom")
            If (ToolTip = "") Then
                ToolTip = XperiosLanguage.GetLanguageString("AgeFrom_ToolTip", "Enter Age From")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " AgeTo "

    ''' <summary>
    ''' Mirrors AgeFrom: a Byte with a design-mode value of 1, read from ItemModel or else from
    ''' column "AgeTo" of LKGroupViewModel.
    ''' </summary>
    <VSEditor("tblGroup", "AgeTo")>
    Public Property AgeTo As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf (Not (ItemModel) Is Nothing) Then
                Return ItemModel.AgeTo
            ElseIf (Not (LKGroupViewModel) Is Nothing) Then
                Return LKGroupViewModel.GetValue(Of Byte)("AgeTo")
            Else
                ' Yields 0 when neither ItemModel nor LKGroupViewModel is set, since Nothing
                ' converts to the Byte default.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Byte)
            ' Writes only into ItemModel; no check against AgeFrom happens here.
            If (Not (ItemModel) Is Nothing) Then
                Dim oldValue As Byte = ItemModel.AgeTo

                ' Raises only "AgeTo" on a real change; visibility does not depend on the value.
                If ChangePropertyValue(ItemModel.AgeTo, value, "AgeTo") = True Then
                    RaisePropertyChanged("AgeTo")
                End If
                ' The previous age is handed to PropertyModified even when the value was
                ' unchanged.
                PropertyModified("AgeTo", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AgeTo_Label As String
        Get
            Dim FieldLabel As String = ""
            ' The user label overrides the localized "Age To".
            If UserGetLabelDsc("AgeTo", FieldLabel) = False Then
                FieldLabel = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If
            Return FieldLabel
        End Get
    End Property

    Public ReadOnly Property AgeTo_Visible As Boolean
        Get
            ' Shown in every view mode unless a user rule hides it, because a Byte always holds a
            ' value.
            Select Case UserCodeCheckVisibility("AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Hides the field only for an unmatched visibility value.
            Return False
        End Get
    End Property

    Public ReadOnly Property AgeTo_ToolTip As String
        Get
            ' Uses the user tooltip when non-empty, else the "AgeTo_ToolTip" language entry.
            Dim ToolTip As String = UserDefinedToolTip("AgeTo")
            If (ToolTip = "") Then
                ToolTip = XperiosLanguage.GetLanguageString("AgeTo_ToolTip", "Enter Age To")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#End Region


End Class
