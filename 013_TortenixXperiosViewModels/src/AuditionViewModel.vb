' Exposes the fields of one audition record to the UI as bindable properties, wrapping an
' AuditionModel held in ItemModel. Every model field gets the same group of properties: a value, a
' label, a visibility flag and a tooltip. A value getter reads from ItemModel when one is loaded,
' falls back to LKAuditionViewModel.GetValue by column name, and returns a fixed placeholder in
' design mode. A value setter writes only when ItemModel exists, goes through ChangePropertyValue,
' raises notifications for the value and any properties derived from it, then reports the old
' value to PropertyModified. Optional lookup fields also get an _IsChecked property that clears
' the value or selects the first available lookup entry.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class AuditionViewModel
    Inherits RecordCardBaseViewModel(Of AuditionModel)
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "Private Property Variables"

    Private _AuditionExamBoardViewModelCollection As AuditionExamBoardViewModelCollection

#End Region

#Region "LKs"

#End Region

#Region "LK Property Variables"

    ''' <summary>
    ''' Backing fields for the lookup selections. The Guid setters raise notifications under the
    ''' matching names, such as ActivityLevel_ActivityLevelLK, so bound lookup controls re-read
    ''' their selection whenever the underlying Guid changes.
    ''' </summary>
    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
    Private m_ActivityLevel_ActivityLevelLK As LKActivityLevelViewModel
    Private m_ActivitySection_ActivitySectionLK As LKActivitySectionViewModel
    Private m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
    Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
    ''' <summary>
    ''' Shares the LKTortenixFormViewModel type with the additional information form field, so both
    ''' form lookups draw from the same kind of list.
    ''' </summary>
    Private m_AuditionResultForm_TortenixFormLK As LKTortenixFormViewModel
    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Private m_VATCode_VATCodeLK As LKVATCodeViewModel

#End Region

#Region "Container collections"
    ''' <summary>
    ''' Collections of related records for this audition, held per instance and reused rather than
    ''' rebuilt on each access.
    ''' </summary>
    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
    Private m_DiaryViewModelCollection As DiaryViewModelCollection
    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection
    Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
    Private m_PupilActivityLoaded As Boolean
    Private m_OptionsSelectedTabIndex As Integer
#End Region

#Region "Local Lookup collections"

    ''' <summary>
    ''' Has the same collection type as m_PupilActivityViewModelCollection but is a separate field,
    ''' so the two lists can hold different contents.
    ''' </summary>
    Private m_AuditionApplicantViewModelCollection As PupilActivityViewModelCollection

#End Region

#Region "Selection Property Variables"

    ''' <summary>
    ''' Current selections in the genre, subject and exam board pickers. They are kept apart from
    ''' the model's own fields.
    ''' </summary>
    Private m_SelectedLKGenreViewModel As LKGenreViewModel
    Private m_SelectedLKSubjectViewModel As LKSubjectViewModel
    Private m_SelectedLKExamBoardViewModel As LKExamBoardViewModel

#End Region

#Region "Printing View Model Property Variables"

    Private m_AttendeesStatisticsViewModel As AttendeesStatisticsViewModel

#End Region

#Region "Time Slot Property Variables"

    Private m_TimeSlotSelectedTabIndex As Integer

#End Region

#Region "Enum field & datatype"

    ''' <summary>
    ''' Builds key/display-text pairs with CoreFunctions.GetEnumList and sorts them by display text.
    ''' The UI order is therefore alphabetical, not by numeric enum value. The list is rebuilt on
    ''' every read.
    ''' </summary>
    Public ReadOnly Property EvidenceRequiredEnums() As IEnumerable(Of KeyValuePair(Of AuditionModel.EvidenceRequiredEnum, String))
        Get
            Dim List = CoreFunctions.GetEnumList(Of AuditionModel.EvidenceRequiredEnum)()
            Return List.OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Maps the nullable integer EvidenceRequired onto its matching pair. For example, if
    ''' EvidenceRequired is 2, this returns the pair whose key casts to 2. When EvidenceRequired has
    ''' no value or nothing matches, FirstOrDefault gives the default KeyValuePair: the enum's zero
    ''' key and a Nothing text.
    ''' </summary>
    Public Property SelectedEvidenceRequired As KeyValuePair(Of AuditionModel.EvidenceRequiredEnum, String)
        Get
            Return EvidenceRequiredEnums.Where(Function(x) EvidenceRequired.HasValue AndAlso CInt(x.Key) = EvidenceRequired.Value).FirstOrDefault()
        End Get
        Set(value As KeyValuePair(Of AuditionModel.EvidenceRequiredEnum, String))
            ' Stores the key as an integer. Assigning the default pair therefore writes the enum's
            ' zero value instead of clearing EvidenceRequired.
            EvidenceRequired = CInt(value.Key)
        End Set
    End Property


#End Region

#Region "Model Properties"
#Region "AcademicYear"
    ''' <summary>
    ''' Tags the property with its table and column so editor tooling can link the property to
    ''' tblAudition.AcademicYear.
    ''' </summary>
    <VSEditor("tblAudition", "AcademicYear")>
    Public Property AcademicYear() As Guid
        Get
            ' In design mode there is no model, so a fixed empty Guid is returned to let designers
            ' render the binding.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads ItemModel first, then the LKAuditionViewModel column. If both are missing it
            ' returns Nothing, which for a non-nullable Guid means Guid.Empty.
            If ItemModel IsNot Nothing Then Return ItemModel.AcademicYear Else Return If(LKAuditionViewModel IsNot Nothing, LKAuditionViewModel.GetValue(Of Guid)("AcademicYear"), Nothing)
        End Get
        Set(value As Guid)
            ' Without an ItemModel the assignment is dropped silently: no notification is raised
            ' and nothing is recorded as modified.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.AcademicYear
                Dim result = ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear")
                ' Notifications are raised only when ChangePropertyValue returns True, so
                ' re-assigning the same value leaves bound controls alone.
                If result Then
                    RaisePropertyChanged("AcademicYear")
                    ' The lookup selection depends on this Guid, so it is notified as well to keep
                    ' the bound picker in step.
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ' Runs whether or not the value changed, passing the value captured before
                ' ChangePropertyValue ran.
                Me.PropertyModified(Of Guid)("AcademicYear", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills lblValue by reference when a user-defined label exists. When it
    ''' returns False, the label comes from the language strings, with "Academic Year" as the
    ''' default text.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Dim lblValue As String = ""
            If UserGetLabelDsc("AcademicYear", lblValue) = False Then Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Return lblValue
        End Get
    End Property

    ''' <summary>
    ''' A Hide or Show user setting wins outright. With Notspecified, the inner Select has only Case
    ''' Else, so the field is visible in every view mode. Any other enum value hides it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip() As String
        Get
            ' An empty user-defined tooltip falls through to the language string; any non-empty
            ' one is returned as is.
            Dim ttValue As String = UserDefinedToolTip("AcademicYear")
            If ttValue = "" Then Return XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year") Else Return ttValue
        End Get
    End Property
#End Region

#Region "ActivityLevel"
    <VSEditor("tblAudition", "ActivityLevel")>
    Public Property ActivityLevel() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The one-line nested If unwraps the nullable model value. When the model is absent,
            ' the lookup fallback is read as Guid? so a missing column can stay Nothing instead of
            ' becoming Guid.Empty.
            If ItemModel IsNot Nothing Then If ItemModel.ActivityLevel.HasValue Then Return ItemModel.ActivityLevel.Value Else Return Nothing Else Return If(LKAuditionViewModel IsNot Nothing, LKAuditionViewModel.GetValue(Of Guid?)("ActivityLevel"), Nothing)
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.ActivityLevel
                Dim result = ChangePropertyValue(ItemModel.ActivityLevel, value, "ActivityLevel")
                If result Then
                    RaisePropertyChanged("ActivityLevel")
                    ' ActivityLevel_Visible depends on whether a value is present in View mode, so
                    ' it must be refreshed with the value.
                    RaisePropertyChanged("ActivityLevel_Visible")
                    RaisePropertyChanged("ActivityLevel_ActivityLevelLK")
                End If
                Me.PropertyModified(Of Guid?)("ActivityLevel", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityLevel_Label() As String
        Get
            Dim lblValue As String = ""
            If UserGetLabelDsc("ActivityLevel", lblValue) = False Then Return XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            Return lblValue
        End Get
    End Property

    Public Property ActivityLevel_IsChecked() As Boolean
        Get
            ' The checkbox state is derived only from whether ActivityLevel holds a value; no
            ' separate flag is stored.
            Return ActivityLevel.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any change so that PropertyModified receives the pre-toggle state.
            Dim oldValue = ActivityLevel.HasValue
            If value = False Then
                ActivityLevel = Nothing
            Else
                ' With no lookup entries, a message is shown and ActivityLevel stays Nothing. The
                ' IsChecked notification below still fires, so a bound checkbox re-reads False and
                ' unticks itself.
                If AvailableActivityLevelLK.Count = 0 Then
                    DisplayMessage("Select " & Me.ActivityLevel_Label, "No 'Activity Levels' found. Please close this form and define at least one 'Activity Level' in order to select this option")
                Else
                    ' Ticking picks the first entry of AvailableActivityLevelLK by assigning it
                    ' through the lookup property, not by setting the Guid directly.
                    Me.ActivityLevel_ActivityLevelLK = AvailableActivityLevelLK(0)
                    RaisePropertyChanged("ActivityLevel_ActivityLevelLK")
                End If
            End If
            RaisePropertyChanged("ActivityLevel_IsChecked")
            RaisePropertyChanged("ActivityLevel_Visible")
            ' Recorded even when ticking failed because the list was empty, with oldValue as the
            ' state before the toggle.
            Me.PropertyModified(Of Boolean)("ActivityLevel_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityLevel_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In View mode an empty optional field is hidden, while every other view
                        ' mode shows it so it can be filled in.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If ActivityLevel Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip lookup follows the same user-then-language fallback as the label, keyed by the field
    ''' name plus "_ToolTip".
    ''' </summary>
    Public ReadOnly Property ActivityLevel_ToolTip() As String
        Get
            Dim ttValue As String = UserDefinedToolTip("ActivityLevel")
            If ttValue = "" Then Return XperiosLanguage.GetLanguageString("ActivityLevel_ToolTip", "Enter Activity Level") Else Return ttValue
        End Get
    End Property
#End Region

#Region "ActivitySection"
    <VSEditor("tblAudition", "ActivitySection")>
    Public Property ActivitySection() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Uses the same nullable fallback as ActivityLevel: a design-mode empty Guid, then the
            ' model, then the Guid? column read from LKAuditionViewModel.
            If ItemModel IsNot Nothing Then If ItemModel.ActivitySection.HasValue Then Return ItemModel.ActivitySection.Value Else Return Nothing Else Return If(LKAuditionViewModel IsNot Nothing, LKAuditionViewModel.GetValue(Of Guid?)("ActivitySection"), Nothing)
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.ActivitySection
                Dim result = ChangePropertyValue(ItemModel.ActivitySection, value, "ActivitySection")
                If result Then
                    RaisePropertyChanged("ActivitySection")
                    ' The visibility notification is needed because View mode hides this field
                    ' when ActivitySection is Nothing.
                    RaisePropertyChanged("ActivitySection_Visible")
                    RaisePropertyChanged("ActivitySection_ActivitySectionLK")
                End If
                Me.PropertyModified(Of Guid?)("ActivitySection", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivitySection_Label() As String
        Get
            Dim lblValue As String = ""
            If UserGetLabelDsc("ActivitySection", lblValue) = False Then Return XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            Return lblValue
        End Get
    End Property

    Public Property ActivitySection_IsChecked() As Boolean
        Get
            ' Unchecked means ActivitySection is Nothing; any Guid, including an empty one, counts
            ' as checked.
            Return ActivitySection.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = ActivitySection.HasValue
            If value = False Then
                ' Clearing goes through the ActivitySection setter, so its own notifications and
                ' PropertyModified call run before the IsChecked ones below.
                ActivitySection = Nothing
            Else
                ' An empty AvailableActivitySectionLK blocks ticking. The user is told to define a
                ' section, and the value stays unset.
                If AvailableActivitySectionLK.Count = 0 Then
                    DisplayMessage("Select " & Me.ActivitySection_Label, "No 'Activity Sections' found. Please close this form and define at least one 'Activity Section' in order to select this option")
                Else
                    ' Defaults the section to the first available entry; the user can change the
                    ' selection afterwards.
                    Me.ActivitySection_ActivitySectionLK = AvailableActivitySectionLK(0)
                    RaisePropertyChanged("ActivitySection_ActivitySectionLK")
                End If
            End If
            RaisePropertyChanged("ActivitySection_IsChecked")
            RaisePropertyChanged("ActivitySection_Visible")
            ' Logs the IsChecked toggle separately from any ActivitySection change recorded by the
            ' setter it called.
            Me.PropertyModified(Of Boolean)("ActivitySection_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivitySection_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode only when no section is set; edit modes always
                            ' show it.
                            If ActivitySection Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ToolTip() As String
        Get
            Dim ttValue As String = UserDefinedToolTip("ActivitySection")
            If ttValue = "" Then Return XperiosLanguage.GetLanguageString("ActivitySection_ToolTip", "Enter Activity Section") Else Return ttValue
        End Get
    End Property
#End Region

#Region "AdditionalInformationForm"
    <VSEditor("tblAudition", "AdditionalInformationForm")>
    Public Property AdditionalInformationForm() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Same nullable read pattern as the other optional form references, using the
            ' AdditionalInformationForm column as the fallback.
            If ItemModel IsNot Nothing Then If ItemModel.AdditionalInformationForm.HasValue Then Return ItemModel.AdditionalInformationForm.Value Else Return Nothing Else Return If(LKAuditionViewModel IsNot Nothing, LKAuditionViewModel.GetValue(Of Guid?)("AdditionalInformationForm"), Nothing)
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.AdditionalInformationForm
                Dim result = ChangePropertyValue(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm")
                If result Then
                    RaisePropertyChanged("AdditionalInformationForm")
                    RaisePropertyChanged("AdditionalInformationForm_Visible")
                    ' The form lookup selection is tied to this Guid and is refreshed whenever the
                    ' Guid actually changes.
                    RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If
                Me.PropertyModified(Of Guid?)("AdditionalInformationForm", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationForm_Label() As String
        Get
            Dim lblValue As String = ""
            If UserGetLabelDsc("AdditionalInformationForm", lblValue) = False Then Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            Return lblValue
        End Get
    End Property

    Public Property AdditionalInformationForm_IsChecked() As Boolean
        Get
            ' Checked exactly when a form Guid is stored.
            Return AdditionalInformationForm.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = AdditionalInformationForm.HasValue
            If value = False Then
                AdditionalInformationForm = Nothing
            Else
                ' Draws on AvailableTortenixFormLK, the general form list, rather than a list
                ' specific to additional information.
                If AvailableTortenixFormLK.Count = 0 Then
                    DisplayMessage("Select " & Me.AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
                Else
                    ' The first form in the available list becomes the default when the option is
                    ' ticked.
                    Me.AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
                    RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If
            End If
            RaisePropertyChanged("AdditionalInformationForm_IsChecked")
            RaisePropertyChanged("AdditionalInformationForm_Visible")
            ' Recorded under the _IsChecked name so the toggle is tracked apart from the Guid
            ' change itself.
            Me.PropertyModified(Of Boolean)("AdditionalInformationForm_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationForm_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' View mode hides the form reference when none is set.
                            If AdditionalInformationForm Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_ToolTip() As String
        Get
            Dim ttValue As String = UserDefinedToolTip("AdditionalInformationForm")
            If ttValue = "" Then Return XperiosLanguage.GetLanguageString("AdditionalInformationForm_ToolTip", "Enter Additional Information Form") Else Return ttValue
        End Get
    End Property
#End Region

#Region "AgeFrom"
    <VSEditor("tblAudition", "AgeFrom")>
    Public Property AgeFrom() As Byte
        Get
            ' Design mode shows 1 so an age control displays a non-zero sample. Without a model or
            ' lookup, the getter returns 0.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.AgeFrom Else Return If(LKAuditionViewModel IsNot Nothing, LKAuditionViewModel.GetValue(Of Byte)("AgeFrom"), 0)
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.AgeFrom
                ' Byte limits the stored age to 0 to 255. Values outside that range fail at
                ' conversion before reaching this setter.
                Dim result = ChangePropertyValue(ItemModel.AgeFrom, value, "AgeFrom")
                If result Then
                    RaisePropertyChanged("AgeFrom")
                End If
                ' Reports the old age even when the value was unchanged, in line with the other
                ' setters.
                Me.PropertyModified(Of Byte)("AgeFrom", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AgeFrom_Label() As String
        Get
            Dim lblValue As String = ""
            If UserGetLabelDsc("AgeFrom", lblValue) = False Then Return XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            Return lblValue
        End Get
    End Property

    ''' <summary>
    ''' No value-based hiding applies here: with Notspecified the field shows in every view mode,
    ''' even when it is 0.
    ''' </summary>
    Public ReadOnly Property AgeFrom_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AgeFrom_ToolTip() As String
        Get
            Dim ttValue As String = UserDefinedToolTip("AgeFrom")
            If ttValue = "" Then Return XperiosLanguage.GetLanguageString("AgeFrom_ToolTip", "Enter Age From") Else Return ttValue
        End Get
    End Property
#End Region

#Region "AgeTo"
    <VSEditor("tblAudition", "AgeTo")>
    Public Property AgeTo() As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Same read chain as AgeFrom, falling back to 0 when neither a model nor a lookup row
            ' is present.
            If ItemModel IsNot Nothing Then Return ItemModel.AgeTo Else Return If(LKAuditionViewModel IsNot Nothing, LKAuditionViewModel.GetValue(Of Byte)("AgeTo"), 0)
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.AgeTo
                ' Notifies only AgeTo; no other property here is derived from it.
                Dim result = ChangePropertyValue(ItemModel.AgeTo, value, "AgeTo")
                If result Then
                    RaisePropertyChanged("AgeTo")
                End If
                Me.PropertyModified(Of Byte)("AgeTo", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AgeTo_Label() As String
        Get
            Dim lblValue As String = ""
            If UserGetLabelDsc("AgeTo", lblValue) = False Then Return XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            Return lblValue
        End Get
    End Property

    ''' <summary>
    ''' Always shown unless a user setting hides it, since only Case Else exists for view modes.
    ''' </summary>
    Public ReadOnly Property AgeTo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AgeTo_ToolTip() As String
        Get
            Dim ttValue As String = UserDefinedToolTip("AgeTo")
            If ttValue = "" Then Return XperiosLanguage.GetLanguageString("AgeTo_ToolTip", "Enter Age To") Else Return ttValue
        End Get
    End Property
#End Region

#Region "Audience"
    ''' <summary>
    ''' MaxLength of 10000 is declared on the editor attribute; this setter itself does not check
    ''' length.
    ''' </summary>
    <VSEditor("tblAudition", "Audience", MaxLength:=10000)>
    Public Property Audience() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Audience Value)"
            ' The string fallback can return Nothing when there is no model and no lookup row.
            If ItemModel IsNot Nothing Then Return ItemModel.Audience Else Return If(LKAuditionViewModel IsNot Nothing, LKAuditionViewModel.GetValue(Of String)("Audience"), Nothing)
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored completely, so Audience can be cleared only to an
            ' empty string, never to Nothing, through this property.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue = ItemModel.Audience
                    Dim result = ChangePropertyValue(ItemModel.Audience, value, "Audience")
                    If result Then
                        RaisePropertyChanged("Audience")
                    End If
                    ' Records the change only inside the non-Nothing branch, so ignored
                    ' assignments leave no modification trail.
                    Me.PropertyModified(Of String)("Audience", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Audience_Label() As String
        Get
            Dim lblValue As String = ""
            If UserGetLabelDsc("Audience", lblValue) = False Then Return XperiosLanguage.GetLanguageString("Audience", "Audience")
            Return lblValue
        End Get
    End Property

    Public ReadOnly Property Audience_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In VB, comparing with "" is True for both Nothing and an empty
                            ' string, so either hides Audience in View mode.
                            If Audience = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Audience_ToolTip() As String
        Get
            Dim ttValue As String = UserDefinedToolTip("Audience")
            If ttValue = "" Then Return XperiosLanguage.GetLanguageString("Audience_ToolTip", "Enter Audience") Else Return ttValue
        End Get
    End Property
#End Region

#Region "Audition"
    <VSEditor("tblAudition", "Audition")>
    Public Property Audition() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The fallback reads the lookup's "ID" column rather than an "Audition" column,
            ' because the audition identifier is the row key.
            If ItemModel IsNot Nothing Then Return ItemModel.Audition Else Return If(LKAuditionViewModel IsNot Nothing, LKAuditionViewModel.GetValue(Of Guid)("ID"), Nothing)
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Audition
                ' Changing the identifier goes through the same ChangePropertyValue path as
                ' ordinary fields, with no extra guard.
                Dim result = ChangePropertyValue(ItemModel.Audition, value, "Audition")
                If result Then
                    RaisePropertyChanged("Audition")
                End If
                ' The previous identifier is passed on so the modification tracking can record
                ' what the record was keyed by before.
                Me.PropertyModified(Of Guid)("Audition", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Audition_Label() As String
        Get
            Dim lblValue As String = ""
            If UserGetLabelDsc("Audition", lblValue) = False Then Return XperiosLanguage.GetLanguageString("Audition", "Audition")
            Return lblValue
        End Get
    End Property

    ''' <summary>
    ''' The identifier field is visible in all view modes unless a user setting hides it.
    ''' </summary>
    Public ReadOnly Property Audition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Audition_ToolTip() As String
        Get
            ' A user-defined tooltip for the identifier overrides the default "Enter Audition"
            ' text.
            Dim ttValue As String = UserDefinedToolTip("Audition")
            If ttValue = "" Then Return XperiosLanguage.GetLanguageString("Audition_ToolTip", "Enter Audition") Else Return ttValue
        End Get
    End Property
#End Region

#End Region

End Class
