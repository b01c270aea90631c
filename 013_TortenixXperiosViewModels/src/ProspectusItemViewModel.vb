' Exposes one prospectus item record to the UI as an editable list entry. Each column of the
' underlying ProspectusItemModel gets a nullable value property, plus label, checkbox, visibility
' and tooltip properties derived from it. Reads try three sources in order: the design-mode check,
' then the ItemModel held by the base class, then LKProspectusItemViewModel, so an item can show
' values before a full model is attached. Writes reach only the model, then flag the model, the
' item and, while attached, the parent collection as modified before reporting through
' PropertyModified. The derived properties store nothing themselves and are recomputed from the
' value property and the user-configured overrides on every read.
Imports CoreFunctions = Tortenix.Xperios.Core.CoreFunctions
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

#Region "Variable Declarations"

    Private m_ActivityLK As List(Of LKActivityViewModel)

    Private m_ActivityRateLK As List(Of LKActivityRateViewModel)

    Private m_LanguageLK As List(Of LKLanguageViewModel)

    Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)

    Private m_ProspectusLK As List(Of LKProspectusViewModel)

    Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)

    Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)

    Private m_SubjectLK As List(Of LKSubjectViewModel)

    Private m_TeacherLK As List(Of LKTeacherViewModel)

    Private m_VATCodeLK As List(Of LKVATCodeViewModel)

    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)

    Private m_AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)

    Private m_Activity_ActivityLK As LKActivityViewModel

    Private m_ActivityPlan_ActivityPlanLK As LKActivityPlanViewModel

    Private m_ActivityRate1_ActivityRateLK As LKActivityRateViewModel

    Private m_ActivityRate2_ActivityRateLK As LKActivityRateViewModel

    Private m_ActivityRate3_ActivityRateLK As LKActivityRateViewModel

    Private m_ActivityRate4_ActivityRateLK As LKActivityRateViewModel

    Private m_VenueID_ContactLK As LKContactViewModel

    Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel

    Private m_HireInformationForm_TortenixFormLK As LKTortenixFormViewModel

    Private m_Prospectus_ProspectusLK As LKProspectusViewModel

    Private m_ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel

    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel

    Private m_TeacherID_TeacherLK As LKTeacherViewModel

    Private m_VATCode_VATCodeLK As LKVATCodeViewModel


#End Region


#Region "Commands"


#End Region


#Region "Constructors & Destructors"


#End Region


#Region "Helper Routines"


#End Region


#Region "Public Properties"

    ''' <summary>
    ''' Builds the frequency choices from ProspectusItemModel.FrequencyEnum on every read, so each
    ''' evaluation hands a binding a fresh sequence rather than a cached list.
    ''' </summary>
    Public ReadOnly Property FrequencyEnums As IEnumerable(Of KeyValuePair(Of ProspectusItemModel.FrequencyEnum, String))
        Get
            ' CoreFunctions.GetEnumList pairs each enum member with a display string, and that
            ' string, not the numeric enum value, is the sort key used next.
            Dim enumList As List(Of KeyValuePair(Of ProspectusItemModel.FrequencyEnum, String)) = CoreFunctions.GetEnumList(Of ProspectusItemModel.FrequencyEnum)()
            ' OrderBy is deferred, so the sort runs each time the result is enumerated; display
            ' texts such as "Weekly" and "Daily" come out as Daily then Weekly whatever order the
            ' members are declared in.
            Return enumList.OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Maps the current Frequency back to its pair in FrequencyEnums so a bound selector can show
    ''' the matching text.
    ''' </summary>
    Public ReadOnly Property SelectedFrequency As KeyValuePair(Of ProspectusItemModel.FrequencyEnum, String)
        Get
            ' When no pair matches, FirstOrDefault returns the default KeyValuePair, whose Key is
            ' the enum's default (zero) value and whose Value is Nothing, so callers cannot rely
            ' on a non-empty display string.
            Return FrequencyEnums.Where(Function(x) CBool(x.Key = Frequency)).FirstOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' Typed view of the base class's ParentListCollection; CType yields Nothing when there is no
    ''' parent and throws InvalidCastException if the parent is some other collection type.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ProspectusItemViewModelCollection
        Get
            Return CType(ParentListCollection, ProspectusItemViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed wrapper over ItemModelBase; both names share one stored model, so assigning either one
    ''' replaces the data that every field property below reads and writes.
    ''' </summary>
    Public Property ItemModel As ProspectusItemModel
        Get
            ' CType throws InvalidCastException if the base holds a model of a different type.
            Return CType(ItemModelBase, ProspectusItemModel)
        End Get
        Set(value As ProspectusItemModel)
            ItemModelBase = value
        End Set
    End Property

#End Region

#Region "Modify List View Properties"


#End Region

#Region "Attendance Properties"


#End Region

#Region "Class Properties"

    Private m_SyncTranslationsRequired As Boolean

    Private m_SelectedLKSubjectViewModel As LKSubjectViewModel

    Private m_ActivityPlanList As List(Of KeyValuePair(Of Guid, String))

    Private m_CurrentProspectusItemAdditionalLanguageViewModel As ProspectusItemLanguageViewModel

    Private m_AllowDrag As Boolean

    ''' <summary>
    ''' Nullable link to an Activity record, tagged by VSEditor with table tblProspectusItem and
    ''' column Activity. ActivityPlan and ActivityRate1 to ActivityRate4 below repeat the same
    ''' getter, setter, label, checkbox, visibility and tooltip shape with their own column names.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Activity")>
    Public Property Activity As Guid?
        Get
            ' Whichever source applies first decides the result, and Nothing is returned when none
            ' does.
            Dim retVal As Guid?
            ' When Bootstrapper.IsDesignMode is set, a fixed parsed Guid is returned without
            ' touching ItemModel or LKProspectusItemViewModel.
            If Bootstrapper.IsDesignMode Then
                retVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A loaded model with no Activity gives Nothing, and the lookup view model below
                ' is not consulted even if it holds a value.
                If ItemModel.Activity.HasValue Then
                    retVal = ItemModel.Activity
                Else
                    retVal = Nothing
                End If
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                ' Used only when ItemModel is Nothing; the value is read from the lookup by the
                ' key "Activity".
                retVal = LKProspectusItemViewModel.GetValue(Of Guid?)("Activity")
            Else
                retVal = Nothing
            End If
            Return retVal
        End Get
        Set(value As Guid?)
            ' Writes need a loaded ItemModel. With ItemModel Nothing the assignment is dropped
            ' without notice, even though the getter can still show a value taken from
            ' LKProspectusItemViewModel.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs so that PropertyModified later receives
                ' the pre-change value.
                Dim oldValue As Guid? = ItemModel.Activity
                ' PropertyChanged for the value, its visibility and its Activity_ActivityLK
                ' selection is raised only when ChangePropertyValue returns True. Activity_Visible
                ' is included because in ViewMode 0 visibility depends on whether a value is
                ' present.
                If ChangePropertyValue(Of Guid?)(ItemModel.Activity, value, "Activity") Then
                    RaisePropertyChanged("Activity")
                    RaisePropertyChanged("Activity_Visible")
                    RaisePropertyChanged("Activity_ActivityLK")
                End If
                ' From here on, the model, parent collection and item are flagged modified, and
                ' PropertyModified is called whether or not ChangePropertyValue reported a change.
                ' Assigning the same Guid again therefore still marks the record modified.
                CType(ItemModel, BaseModel).MarkAsModified()
                ' Only an Attached item pushes the modified flag up to its parent collection; a
                ' detached item flags just itself and its model.
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of ProspectusItemViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("Activity", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Activity_Label As String
        Get
            Dim retVal As String = ""
            ' A True result keeps retVal as UserGetLabelDsc left it; only a False result replaces
            ' it with the XperiosLanguage text for the key "Activity".
            If Not UserGetLabelDsc("Activity", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Checkbox for whether an Activity is set; it has no backing field and is re-derived from
    ''' Activity on each read.
    ''' </summary>
    Public Property Activity_IsChecked As Boolean
        Get
            Return Activity.HasValue
        End Get
        Set(value As Boolean)
            ' The prior checked state is captured before any change because PropertyModified
            ' receives it as the old value.
            Dim wasChecked As Boolean = Activity.HasValue
            ' Unticking clears Activity through its setter, which raises the value notifications
            ' and, when a model is loaded, marks the record modified.
            If Not value Then
                Activity = Nothing
            ElseIf AvailableActivityLK.Count = 0 Then
                ' With no entries in AvailableActivityLK, the user only gets a message and
                ' Activity is left as it was.
                BaseViewModel.DisplayMessage("Select " & Activity_Label, "No 'Activitys' found. Please close this form and define at least one 'Activity' in order to select this option")
            Else
                ' Ticking picks the first available Activity as the default selection. The
                ' checkbox reads back as ticked only if assigning Activity_ActivityLK leaves
                ' Activity with a value.
                Activity_ActivityLK = AvailableActivityLK(0)
                RaisePropertyChanged("Activity_ActivityLK")
            End If
            ' These notifications and PropertyModified run on every path, including the
            ' message-only one, so bound views always re-read the checkbox and its visibility.
            RaisePropertyChanged("Activity_IsChecked")
            RaisePropertyChanged("Activity_Visible")
            PropertyModified(Of Boolean)("Activity_IsChecked", wasChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' User code decides through UserCodeCheckVisibility, and only Notspecified falls through to
    ''' the built-in rule.
    ''' </summary>
    Public ReadOnly Property Activity_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 the field shows only when it has a value; in any other mode it
                    ' always shows. Example: ViewMode 0 with Activity Nothing gives False,
                    ' ViewMode 0 with a Guid gives True, and ViewMode 1 gives True either way.
                    If ViewMode = 0 Then
                        If Not Activity.HasValue Then
                            retVal = False
                        Else
                            retVal = True
                        End If
                    Else
                        retVal = True
                    End If
                ' Any enum value other than the three handled above hides the field.
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' The user-defined tooltip is used unless UserDefinedToolTip returns an empty string.
    ''' </summary>
    Public ReadOnly Property Activity_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("Activity")
            ' In Visual Basic a Nothing string also compares equal to "", so a Nothing result
            ' takes the translated default as well.
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("Activity_ToolTip", "Enter Activity")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Same three-source read and modify-tracking write as Activity, for the ActivityPlan column.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ActivityPlan")>
    Public Property ActivityPlan As Guid?
        Get
            Dim retVal As Guid?
            If Bootstrapper.IsDesignMode Then
                retVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ActivityPlan.HasValue Then
                    retVal = ItemModel.ActivityPlan
                Else
                    retVal = Nothing
                End If
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                retVal = LKProspectusItemViewModel.GetValue(Of Guid?)("ActivityPlan")
            Else
                retVal = Nothing
            End If
            Return retVal
        End Get
        Set(value As Guid?)
            ' As with Activity, a write with no ItemModel is ignored. A real change also raises
            ' ActivityPlan_ActivityPlanLK so that bindings on that selection re-read.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ActivityPlan
                If ChangePropertyValue(Of Guid?)(ItemModel.ActivityPlan, value, "ActivityPlan") Then
                    RaisePropertyChanged("ActivityPlan")
                    RaisePropertyChanged("ActivityPlan_Visible")
                    RaisePropertyChanged("ActivityPlan_ActivityPlanLK")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of ProspectusItemViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("ActivityPlan", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Falls back to the key "ActivityPlan", whose default text is written with a space as
    ''' "Activity Plan".
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ActivityPlan", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Unlike Activity and the rate checkboxes, ticking this one assigns no default. Only False
    ''' changes data, by clearing ActivityPlan, and True just raises the notifications below.
    ''' </summary>
    Public Property ActivityPlan_IsChecked As Boolean
        Get
            Return ActivityPlan.HasValue
        End Get
        Set(value As Boolean)
            Dim wasChecked As Boolean = ActivityPlan.HasValue
            If Not value Then
                ActivityPlan = Nothing
            End If
            ' Because a True value assigns nothing, a box ticked while ActivityPlan is Nothing
            ' reads back as unticked on the next get.
            RaisePropertyChanged("ActivityPlan_IsChecked")
            RaisePropertyChanged("ActivityPlan_Visible")
            PropertyModified(Of Boolean)("ActivityPlan_IsChecked", wasChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Same Hide, Show and Notspecified rule as Activity_Visible, tested against ActivityPlan.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not ActivityPlan.HasValue Then
                            retVal = False
                        Else
                            retVal = True
                        End If
                    Else
                        retVal = True
                    End If
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' The tooltip uses its own key, "ActivityPlan_ToolTip", which is separate from the label key.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("ActivityPlan")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("ActivityPlan_ToolTip", "Enter Activity Plan")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' First of four rate slots. ActivityRate1 to ActivityRate4 are independent nullable Guids in
    ''' separate model fields, each with its own change tracking.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ActivityRate1")>
    Public Property ActivityRate1 As Guid?
        Get
            Dim retVal As Guid?
            If Bootstrapper.IsDesignMode Then
                retVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ActivityRate1.HasValue Then
                    retVal = ItemModel.ActivityRate1
                Else
                    retVal = Nothing
                End If
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                ' Each rate slot reads its own lookup key, so ActivityRate1 never falls back to
                ' another slot's value.
                retVal = LKProspectusItemViewModel.GetValue(Of Guid?)("ActivityRate1")
            Else
                retVal = Nothing
            End If
            Return retVal
        End Get
        Set(value As Guid?)
            ' Follows the same order as Activity: capture the old value, change it, notify, then
            ' flag the model, parent collection and item as modified.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ActivityRate1
                If ChangePropertyValue(Of Guid?)(ItemModel.ActivityRate1, value, "ActivityRate1") Then
                    RaisePropertyChanged("ActivityRate1")
                    RaisePropertyChanged("ActivityRate1_Visible")
                    RaisePropertyChanged("ActivityRate1_ActivityRateLK")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of ProspectusItemViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("ActivityRate1", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate1_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ActivityRate1", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("ActivityRate1", "Activity Rate 1")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Ticking with at least one rate available assigns AvailableActivityRateLK(0) as the default.
    ''' Two slots ticked in turn therefore both start from the same first rate until the user
    ''' changes one.
    ''' </summary>
    Public Property ActivityRate1_IsChecked As Boolean
        Get
            Return ActivityRate1.HasValue
        End Get
        Set(value As Boolean)
            Dim wasChecked As Boolean = ActivityRate1.HasValue
            If Not value Then
                ActivityRate1 = Nothing
            ElseIf AvailableActivityRateLK.Count = 0 Then
                ' All four rate checkboxes share AvailableActivityRateLK, so an empty list blocks
                ' every slot with the same message text. Only the slot label after "Select "
                ' differs.
                BaseViewModel.DisplayMessage("Select " & ActivityRate1_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
            Else
                ActivityRate1_ActivityRateLK = AvailableActivityRateLK(0)
                RaisePropertyChanged("ActivityRate1_ActivityRateLK")
            End If
            RaisePropertyChanged("ActivityRate1_IsChecked")
            RaisePropertyChanged("ActivityRate1_Visible")
            PropertyModified(Of Boolean)("ActivityRate1_IsChecked", wasChecked, True)
        End Set
    End Property

    ''' <summary>
    ''' Same visibility rule as Activity. In ViewMode 0 an empty rate slot is hidden; for example,
    ''' with only ActivityRate1 set, slots 2 to 4 are hidden while slot 1 shows.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("ActivityRate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not ActivityRate1.HasValue Then
                            retVal = False
                        Else
                            retVal = True
                        End If
                    Else
                        retVal = True
                    End If
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ActivityRate1_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("ActivityRate1")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("ActivityRate1_ToolTip", "Enter Activity Rate 1")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Second rate slot; it behaves like ActivityRate1 but reads and writes the ActivityRate2
    ''' column and lookup key.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ActivityRate2")>
    Public Property ActivityRate2 As Guid?
        Get
            Dim retVal As Guid?
            If Bootstrapper.IsDesignMode Then
                retVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ActivityRate2.HasValue Then
                    retVal = ItemModel.ActivityRate2
                Else
                    retVal = Nothing
                End If
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                retVal = LKProspectusItemViewModel.GetValue(Of Guid?)("ActivityRate2")
            Else
                retVal = Nothing
            End If
            Return retVal
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ActivityRate2
                If ChangePropertyValue(Of Guid?)(ItemModel.ActivityRate2, value, "ActivityRate2") Then
                    RaisePropertyChanged("ActivityRate2")
                    RaisePropertyChanged("ActivityRate2_Visible")
                    RaisePropertyChanged("ActivityRate2_ActivityRateLK")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of ProspectusItemViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("ActivityRate2", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate2_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ActivityRate2", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("ActivityRate2", "Activity Rate 2")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Ticking slot 2 does not look at slot 1, so both can end up holding the same first available
    ''' rate.
    ''' </summary>
    Public Property ActivityRate2_IsChecked As Boolean
        Get
            Return ActivityRate2.HasValue
        End Get
        Set(value As Boolean)
            Dim wasChecked As Boolean = ActivityRate2.HasValue
            If Not value Then
                ActivityRate2 = Nothing
            ElseIf AvailableActivityRateLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & ActivityRate2_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
            Else
                ActivityRate2_ActivityRateLK = AvailableActivityRateLK(0)
                RaisePropertyChanged("ActivityRate2_ActivityRateLK")
            End If
            RaisePropertyChanged("ActivityRate2_IsChecked")
            RaisePropertyChanged("ActivityRate2_Visible")
            PropertyModified(Of Boolean)("ActivityRate2_IsChecked", wasChecked, True)
        End Set
    End Property

    Public ReadOnly Property ActivityRate2_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("ActivityRate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not ActivityRate2.HasValue Then
                            retVal = False
                        Else
                            retVal = True
                        End If
                    Else
                        retVal = True
                    End If
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ActivityRate2_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("ActivityRate2")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("ActivityRate2_ToolTip", "Enter Activity Rate 2")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Third rate slot, with the same pattern applied to the ActivityRate3 column and lookup key.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ActivityRate3")>
    Public Property ActivityRate3 As Guid?
        Get
            Dim retVal As Guid?
            If Bootstrapper.IsDesignMode Then
                retVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ActivityRate3.HasValue Then
                    retVal = ItemModel.ActivityRate3
                Else
                    retVal = Nothing
                End If
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                retVal = LKProspectusItemViewModel.GetValue(Of Guid?)("ActivityRate3")
            Else
                retVal = Nothing
            End If
            Return retVal
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ActivityRate3
                If ChangePropertyValue(Of Guid?)(ItemModel.ActivityRate3, value, "ActivityRate3") Then
                    RaisePropertyChanged("ActivityRate3")
                    RaisePropertyChanged("ActivityRate3_Visible")
                    RaisePropertyChanged("ActivityRate3_ActivityRateLK")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of ProspectusItemViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("ActivityRate3", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate3_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ActivityRate3", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("ActivityRate3", "Activity Rate 3")
            End If
            Return retVal
        End Get
    End Property

    Public Property ActivityRate3_IsChecked As Boolean
        Get
            Return ActivityRate3.HasValue
        End Get
        Set(value As Boolean)
            Dim wasChecked As Boolean = ActivityRate3.HasValue
            If Not value Then
                ActivityRate3 = Nothing
            ElseIf AvailableActivityRateLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & ActivityRate3_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
            Else
                ActivityRate3_ActivityRateLK = AvailableActivityRateLK(0)
                RaisePropertyChanged("ActivityRate3_ActivityRateLK")
            End If
            RaisePropertyChanged("ActivityRate3_IsChecked")
            RaisePropertyChanged("ActivityRate3_Visible")
            PropertyModified(Of Boolean)("ActivityRate3_IsChecked", wasChecked, True)
        End Set
    End Property

    Public ReadOnly Property ActivityRate3_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("ActivityRate3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not ActivityRate3.HasValue Then
                            retVal = False
                        Else
                            retVal = True
                        End If
                    Else
                        retVal = True
                    End If
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ActivityRate3_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("ActivityRate3")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("ActivityRate3_ToolTip", "Enter Activity Rate 3")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Fourth and last rate slot, with the same pattern applied to the ActivityRate4 column and
    ''' lookup key.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ActivityRate4")>
    Public Property ActivityRate4 As Guid?
        Get
            Dim retVal As Guid?
            If Bootstrapper.IsDesignMode Then
                retVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ActivityRate4.HasValue Then
                    retVal = ItemModel.ActivityRate4
                Else
                    retVal = Nothing
                End If
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                retVal = LKProspectusItemViewModel.GetValue(Of Guid?)("ActivityRate4")
            Else
                retVal = Nothing
            End If
            Return retVal
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ActivityRate4
                ' A direct assignment here raises ActivityRate4_Visible but not
                ' ActivityRate4_IsChecked, so bindings on the checkbox are refreshed only when it
                ' is changed through its own setter.
                If ChangePropertyValue(Of Guid?)(ItemModel.ActivityRate4, value, "ActivityRate4") Then
                    RaisePropertyChanged("ActivityRate4")
                    RaisePropertyChanged("ActivityRate4_Visible")
                    RaisePropertyChanged("ActivityRate4_ActivityRateLK")
                End If
                CType(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of ProspectusItemViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("ActivityRate4", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate4_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("ActivityRate4", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("ActivityRate4", "Activity Rate 4")
            End If
            Return retVal
        End Get
    End Property

    Public Property ActivityRate4_IsChecked As Boolean
        Get
            Return ActivityRate4.HasValue
        End Get
        Set(value As Boolean)
            Dim wasChecked As Boolean = ActivityRate4.HasValue
            If Not value Then
                ActivityRate4 = Nothing
            ElseIf AvailableActivityRateLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & ActivityRate4_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
            Else
                ActivityRate4_ActivityRateLK = AvailableActivityRateLK(0)
                RaisePropertyChanged("ActivityRate4_ActivityRateLK")
            End If
            RaisePropertyChanged("ActivityRate4_IsChecked")
            RaisePropertyChanged("ActivityRate4_Visible")
            PropertyModified(Of Boolean)("ActivityRate4_IsChecked", wasChecked, True)
        End Set
    End Property

    Public ReadOnly Property ActivityRate4_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("ActivityRate4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not ActivityRate4.HasValue Then
                            retVal = False
                        Else
                            retVal = True
                        End If
                    Else
                        retVal = True
                    End If
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ToolTip As String
        Get
            Dim retVal As String = UserDefinedToolTip("ActivityRate4")
            If retVal = "" Then
                retVal = XperiosLanguage.GetLanguageString("ActivityRate4_ToolTip", "Enter Activity Rate 4")
            End If
            Return retVal
        End Get
    End Property

#End Region

#Region "Property Changed Events"


#End Region

#Region "Drag & Drop Interface Implementation"

    Private m_DropCommandCommand As Object


#End Region

#Region "Do Translation"


#End Region

#Region "Class Commands"


#End Region

#Region "Events"


#End Region

End Class
