' Exposes one activity plan record to bound views. Each field is read from a typed
' ActivityPlanModel when one is loaded, and otherwise from a lookup row in
' LKActivityPlanViewModel. Every editable field comes as a group of properties: a value whose
' setter writes into the model and flags the item, its parent collection and the base change
' tracking; a label and a tooltip resolved first from user overrides and then from the language
' table; and a visibility rule. Optional fields also get an IsChecked toggle that sets or clears
' the value. Setters raise notifications for dependent properties such as _Visible, _Formatted and
' the selected lookup entry, so bound controls refresh together.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanViewModel
    Inherits ListModifyItemBaseViewModel


    Private _ActivityPlanYearViewModelCollection As ActivityPlanYearViewModelCollection

#Region " Look Up Collections "
    '** ActivityPlanYearViewModel 
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private m_ActivityLK As List(Of LKActivityViewModel)
    Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
    Private m_AuditionLK As List(Of LKAuditionViewModel)
    Private m_CentreLK As List(Of LKCentreViewModel)
    Private m_EventLK As List(Of LKEventViewModel)
    Private m_ExamSessionLK As List(Of LKExamSessionViewModel)
    Private m_GroupLK As List(Of LKGroupViewModel)
    Private m_LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Private m_VATCodeLK As List(Of LKVATCodeViewModel)
    '** ActivityPlanYearDiaryViewModel
    Private m_TaskResultLK As List(Of LKTaskResultViewModel)
    Private m_RegisterKeyLK As List(Of LKRegisterKeyViewModel)
    Private m_LeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Private m_AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
    '** ActivityPlanYearDiaryTeacherViewModel
    Private m_TeacherLK As List(Of LKTeacherViewModel)
    Private m_TeacherContractLK As List(Of LKTeacherContractViewModel)
#End Region

#Region " Single Select LookUp's "
    '** ActivityPlanYearViewModel 
    Private m_Activity_ActivityLK As LKActivityViewModel
    ''' <summary>
    ''' One selected lookup entry per foreign-key field, paired with the value properties below; the
    ''' Audition and CentreID entries are what the IsChecked setters assign when a box is ticked.
    ''' </summary>
    Private m_Audition_AuditionLK As LKAuditionViewModel
    Private m_CentreID_CentreLK As LKCentreViewModel
    Private m_VenueID_ContactLK As LKContactViewModel
    Private m_Debtor_DebtorLK As LKDebtorViewModel
    Private m_EventID_EventLK As LKEventViewModel
    Private m_ExamSession_ExamSessionLK As LKExamSessionViewModel
    Private m_GroupID_GroupLK As LKGroupViewModel
    Private m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
    Private m_SchoolID_SchoolLK As LKSchoolViewModel
    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Private m_VATCode_VATCodeLK As LKVATCodeViewModel
#End Region

    'Copied from Columns name

    Private m_CurrentActivityPlanYear_Status As String

#Region " Load Year and LookUps "

#End Region

    Private m_IsDragMouseOver As Boolean

#Region " Options To Hide/Show Columns "

#Region " Grid Columns "

    ''' <summary>
    ''' Flags that grid layouts can bind to, to show or hide optional columns.
    ''' </summary>
    Private _ShowSelectCheckBox As Boolean
    Private _ShowStatusInGrid As Boolean
    Private _ShowPupilDetailsInGrid As Boolean
    Private _ShowFinanceInGrid As Boolean
    Private _ShowVenueInGrid As Boolean
    Private _ShowActivityDscInGrid As Boolean
    Private _ShowActivityTypeInGrid As Boolean

#End Region

#End Region '**End Region***  Options To Hide/Show Columns 

#Region " Header Labels "

    ''' <summary>
    ''' Column header texts for the grid, one per displayed column.
    ''' </summary>
    Private _FirstName_ColLabel As String
    Private _LastName_ColLabel As String
    Private _VenueContactID_ColLabel As String
    Private _ActivityType_ColLabel As String
    Private _ActivityDsc_ColLabel As String
    Private _ActivityDate_ColLabel As String
    Private _TransValue_ColLabel As String
    Private _Balance_ColLabel As String
    Private _Status_ColLabel As String


#End Region '**End Region*** Header Labels 

#Region " Backup Fields "

    'These are used to store original values , so they can be compared to the action

    Private _OrgStartDate As DateTime
    ''' <summary>
    ''' EndDate is optional, so its backup is nullable too, while the start-date backup is a plain
    ''' DateTime.
    ''' </summary>
    Private _OrgEndDate As Nullable(Of DateTime)
    Private _OrgActivityPlanDsc As String
    Private _OrgServiceType As Guid
    Private _OrgIgnoreBankHolidays As Boolean

#End Region

    Private m_DayName As String
    Private m_Time As String
    Private m_Duration As String

    ''' <summary>
    ''' Holds ITeacherSummary items through the interface type, so any implementation can be stored.
    ''' </summary>
    Private _TeacherSummaryList As List(Of ITeacherSummary)

    Private m_PrimaryTeacher As Nullable(Of Guid)

    '** Calculated for the Programme
    Private m_DayNo As Integer
    ''' <summary>
    ''' The date figures are nullable and the counts are plain integers, so a date can be absent
    ''' while a count starts at zero.
    ''' </summary>
    Private m_TeacherFirstDiaryDate As Nullable(Of Date)
    Private m_TeacherLastDiaryDate As Nullable(Of Date)
    Private m_ConfirmedLastDiaryDate As Nullable(Of Date)
    Private m_NoOfSessions As Integer
    Private m_NoffSessionsToDate As Integer
    Private m_NoOfSessionsDelivered As Integer
    Private m_MasterOwnerFirstDiaryDate As Nullable(Of Date)
    Private m_MasterOwnerLastDiaryDate As Nullable(Of Date)

    Public ReadOnly Property ParentCollection As ActivityPlanViewModelCollection
        Get
            ' DirectCast throws InvalidCastException if ParentListCollection holds a different
            ' collection type, and passes Nothing through unchanged; the setters below touch this
            ' property only while Attached is true.
            Return DirectCast(ParentListCollection, ActivityPlanViewModelCollection)
        End Get
    End Property

    Public Property ItemModel As ActivityPlanModel
        Get
            ' The typed model and ItemModelBase share one stored reference, so assigning either
            ' one replaces the model every getter and setter here reads.
            Return DirectCast(ItemModelBase, ActivityPlanModel)
        End Get
        Set(value As ActivityPlanModel)
            ItemModelBase = value
        End Set
    End Property

#Region " Activity "

    <VSEditor("tblActivityPlan", "Activity")>
    Public Property Activity As Guid
        Get
            ' Design mode is checked first so a designer surface gets a fixed value without
            ' touching any model or lookup row.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Activity
            ElseIf Me.LKActivityPlanViewModel IsNot Nothing Then
                ' With no loaded model, the value comes from the lookup row by column name; this
                ' is how list items built only from lookup data still show their fields.
                Return Me.LKActivityPlanViewModel.GetValue(Of Guid)("Activity")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue so that PropertyModified below
                ' receives the value from before the change.
                Dim oldValue As Guid = ItemModel.Activity
                ' Notifications are raised only when ChangePropertyValue reports a change;
                ' Activity_ActivityLK is refreshed too, so a bound selection control follows the
                ' new key.
                If Me.ChangePropertyValue(ItemModel.Activity, value, "Activity") Then
                    RaisePropertyChanged("Activity")
                    RaisePropertyChanged("Activity_ActivityLK")
                End If
                ' MarkAsModified, the parent flag and PropertyModified run whether or not the
                ' value actually changed, so assigning the same value still marks the record
                ' dirty.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this item is attached to it; a
                ' detached item records the change only on itself and its model.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("Activity", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Activity_Label As String
        Get
            Dim label As String = ""
            ' UserGetLabelDsc fills label by reference and returns True when a user-defined label
            ' exists; only when it returns False does the language table supply the text, with
            ' "Activity" as the default.
            If Not UserGetLabelDsc("Activity", label) Then
                label = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Activity_Visible As Boolean
        Get
            ' Visibility comes from the user rule first: Hide and Show are final, Notspecified
            ' falls through to the view-mode rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Activity_ToolTip As String
        Get
            ' In VB, comparing Nothing with "" gives True, so a missing user tooltip and an empty
            ' one both fall back to the language entry keyed by the property name plus "_ToolTip".
            Dim toolTip As String = UserDefinedToolTip("Activity")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("Activity_ToolTip", "Enter Activity")
            End If
            Return toolTip
        End Get
    End Property

#End Region

#Region " ActivityPlan "

    <VSEditor("tblActivityPlan", "ActivityPlan")>
    Public Property ActivityPlan As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityPlan
            ElseIf Me.LKActivityPlanViewModel IsNot Nothing Then
                ' The lookup row stores this key under the column "ID", not "ActivityPlan", unlike
                ' the other fields, which read a column with their own name.
                Return Me.LKActivityPlanViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ActivityPlan
                ' Only ActivityPlan itself is notified here; no lookup entry or visibility
                ' property depends on the plan key.
                If Me.ChangePropertyValue(ItemModel.ActivityPlan, value, "ActivityPlan") Then
                    RaisePropertyChanged("ActivityPlan")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("ActivityPlan", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityPlan_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivityPlan", label) Then
                label = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ActivityPlan")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ActivityPlan_ToolTip", "Enter Activity Plan")
            End If
            Return toolTip
        End Get
    End Property

#End Region

#Region " ActivityPlanDsc "

    ''' <summary>
    ''' MaxLength on the editor attribute limits the description to 100 characters for the editor
    ''' that reads it.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public Property ActivityPlanDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityPlanDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityPlanDsc
            ElseIf Me.LKActivityPlanViewModel IsNot Nothing Then
                Return Me.LKActivityPlanViewModel.GetValue(Of String)("ActivityPlanDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is dropped before anything else runs, so assigning Nothing leaves
            ' the description, the modified flags and the change log untouched; an empty string is
            ' still written.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ActivityPlanDsc
                If Me.ChangePropertyValue(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then
                    RaisePropertyChanged("ActivityPlanDsc")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("ActivityPlanDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityPlanDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivityPlanDsc", label) Then
                label = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In view mode an empty description hides the field; since Nothing = "" is
                        ' True in VB, a missing description hides it as well.
                        If ActivityPlanDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ActivityPlanDsc")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ActivityPlanDsc_ToolTip", "Enter Activity Plan")
            End If
            Return toolTip
        End Get
    End Property

#End Region

#Region " Audition "

    <VSEditor("tblActivityPlan", "Audition")>
    Public Property Audition As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches give the same result for an empty Audition; the HasValue test
                ' keeps a Nothing from the model returned as an empty nullable.
                If ItemModel.Audition.HasValue Then
                    Return ItemModel.Audition
                Else
                    Return Nothing
                End If
            ElseIf Me.LKActivityPlanViewModel IsNot Nothing Then
                Return Me.LKActivityPlanViewModel.GetValue(Of Nullable(Of Guid))("Audition")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                Dim oldValue As Nullable(Of Guid) = ItemModel.Audition
                ' Audition_Visible is raised with the value because in view mode its visibility
                ' depends on whether Audition has a value.
                If Me.ChangePropertyValue(ItemModel.Audition, value, "Audition") Then
                    RaisePropertyChanged("Audition")
                    RaisePropertyChanged("Audition_Visible")
                    RaisePropertyChanged("Audition_AuditionLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("Audition", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Audition_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Audition", label) Then
                label = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return label
        End Get
    End Property

    Public Property Audition_IsChecked As Boolean
        Get
            ' The checkbox state is derived from Audition rather than stored, so it always matches
            ' the current value.
            Return Audition.HasValue
        End Get
        Set(value As Boolean)
            ' The prior checked state is taken before any change so PropertyModified logs the
            ' transition, for example from False to True.
            Dim oldValue As Boolean = Audition.HasValue
            If Not value Then
                ' Unchecking clears Audition through its own setter, which raises the value,
                ' visibility and lookup notifications and marks the record modified.
                Audition = Nothing
            ElseIf AvailableAuditionLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & Audition_Label, "No 'Auditions' found. Please close this form and define at least one 'Audition' in order to select this option")
            Else
                ' Ticking the box picks the first available audition, so for a list of three
                ' entries the first one becomes the selection and Audition becomes non-empty.
                Audition_AuditionLK = AvailableAuditionLK(0)
                RaisePropertyChanged("Audition_AuditionLK")
            End If
            ' These notifications fire on every path, including the one that shows a message, so
            ' the checkbox and the field's visibility are always re-read after a toggle.
            RaisePropertyChanged("Audition_IsChecked")
            RaisePropertyChanged("Audition_Visible")
            Me.PropertyModified("Audition_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In view mode an empty audition is hidden, while edit mode always shows
                        ' the field so a value can be entered.
                        If Not Audition.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Audition_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Audition")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("Audition_ToolTip", "Enter Audition")
            End If
            Return toolTip
        End Get
    End Property

#End Region

#Region " CentreID "

    <VSEditor("tblActivityPlan", "CentreID")>
    Public Property CentreID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' CentreID follows the same nullable pattern as Audition: an empty model value is
                ' returned as an empty nullable, and the lookup row is only consulted when no
                ' model is loaded.
                If ItemModel.CentreID.HasValue Then
                    Return ItemModel.CentreID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKActivityPlanViewModel IsNot Nothing Then
                Return Me.LKActivityPlanViewModel.GetValue(Of Nullable(Of Guid))("CentreID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                Dim oldValue As Nullable(Of Guid) = ItemModel.CentreID
                ' CentreID_Visible and CentreID_CentreLK are refreshed alongside the key, because
                ' both are derived from whether and which centre is set.
                If Me.ChangePropertyValue(ItemModel.CentreID, value, "CentreID") Then
                    RaisePropertyChanged("CentreID")
                    RaisePropertyChanged("CentreID_Visible")
                    RaisePropertyChanged("CentreID_CentreLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("CentreID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CentreID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("CentreID", label) Then
                label = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            Return label
        End Get
    End Property

    Public Property CentreID_IsChecked As Boolean
        Get
            Return CentreID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = CentreID.HasValue
            If Not value Then
                CentreID = Nothing
            ElseIf AvailableCentreLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & CentreID_Label, "No 'Centres' found. Please close this form and define at least one 'Centre' in order to select this option")
            Else
                ' With at least one centre available, the first one is selected and CentreID gains
                ' a value, so the box reads True afterwards.
                CentreID_CentreLK = AvailableCentreLK(0)
                RaisePropertyChanged("CentreID_CentreLK")
            End If
            RaisePropertyChanged("CentreID_IsChecked")
            RaisePropertyChanged("CentreID_Visible")
            Me.PropertyModified("CentreID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property CentreID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not CentreID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CentreID_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("CentreID")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("CentreID_ToolTip", "Enter Centre ID")
            End If
            Return toolTip
        End Get
    End Property

#End Region

#Region " ContactCategory "

    <VSEditor("tblActivityPlan", "ContactCategory")>
    Public Property ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, and with no model or lookup row the category falls back
                ' to 0, which view mode treats as "no category" and hides.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContactCategory
            ElseIf Me.LKActivityPlanViewModel IsNot Nothing Then
                Return Me.LKActivityPlanViewModel.GetValue(Of Integer)("ContactCategory")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.ContactCategory
                ' Unlike the optional Guid fields, ContactCategory has no visibility notification
                ' here, so a bound ContactCategory_Visible is not re-read when the category
                ' changes.
                If Me.ChangePropertyValue(ItemModel.ContactCategory, value, "ContactCategory") Then
                    RaisePropertyChanged("ContactCategory")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("ContactCategory", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ContactCategory", label) Then
                label = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as empty for this integer field: in view mode a category of
                        ' 0 hides the field and any other number shows it.
                        If ContactCategory = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactCategory_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ContactCategory")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ContactCategory_ToolTip", "Enter Contact Category")
            End If
            Return toolTip
        End Get
    End Property

#End Region

#Region " Debtor "

    <VSEditor("tblActivityPlan", "Debtor")>
    Public Property Debtor As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Debtor.HasValue Then
                    Return ItemModel.Debtor
                Else
                    Return Nothing
                End If
            ElseIf Me.LKActivityPlanViewModel IsNot Nothing Then
                Return Me.LKActivityPlanViewModel.GetValue(Of Nullable(Of Guid))("Debtor")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                Dim oldValue As Nullable(Of Guid) = ItemModel.Debtor
                ' Debtor_Visible and Debtor_DebtorLK are refreshed with the key, because both
                ' depend on the current debtor.
                If Me.ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                    RaisePropertyChanged("Debtor")
                    RaisePropertyChanged("Debtor_Visible")
                    RaisePropertyChanged("Debtor_DebtorLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("Debtor", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Debtor", label) Then
                label = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return label
        End Get
    End Property

    Public Property Debtor_IsChecked As Boolean
        Get
            Return Debtor.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Debtor.HasValue
            ' Unchecking clears Debtor through its setter; checking leaves Debtor as it is, and
            ' the notifications below make the box show Debtor.HasValue again.
            If Not value Then
                Debtor = Nothing
            End If
            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")
            Me.PropertyModified("Debtor_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Debtor.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Debtor")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            End If
            Return toolTip
        End Get
    End Property

#End Region

#Region " EndDate "

    Public ReadOnly Property EndDate_Formatted As String
        Get
            Dim formatted As String = ""
            ' A user-defined format wins when UserGetFormattedValue returns True; otherwise the
            ' date is written as a two-digit day, abbreviated month name and two-digit year in the
            ' UI culture.
            If Not UserGetFormattedValue("EndDate", formatted) Then
                ' An empty EndDate leaves the formatted text as "", so a bound label shows nothing
                ' instead of a default date.
                If EndDate.HasValue Then
                    formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
                End If
            End If
            Return formatted
        End Get
    End Property

    <VSEditor("tblActivityPlan", "EndDate")>
    Public Property EndDate As Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.EndDate.HasValue Then
                    Return ItemModel.EndDate
                Else
                    Return Nothing
                End If
            ElseIf Me.LKActivityPlanViewModel IsNot Nothing Then
                Return Me.LKActivityPlanViewModel.GetValue(Of Nullable(Of DateTime))("EndDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of DateTime))
            If ItemModel IsNot Nothing Then
                Dim oldValue As Nullable(Of DateTime) = ItemModel.EndDate
                ' EndDate_Formatted is raised together with the value, because it is computed from
                ' EndDate on every read and has no change event of its own.
                If Me.ChangePropertyValue(ItemModel.EndDate, value, "EndDate") Then
                    RaisePropertyChanged("EndDate")
                    RaisePropertyChanged("EndDate_Formatted")
                    RaisePropertyChanged("EndDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("EndDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EndDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("EndDate", label) Then
                label = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return label
        End Get
    End Property

    Public Property EndDate_IsChecked As Boolean
        Get
            Return EndDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = EndDate.HasValue
            ' Checking sets today's date with the time cut off, and unchecking clears it; the
            ' CType to a nullable is needed because a bare Nothing in If would be typed as
            ' DateTime and become DateTime.MinValue instead of an empty value.
            EndDate = If(value, DateTime.Now.Date, CType(Nothing, Nullable(Of DateTime)))
            ' The toggle is reported after EndDate's own setter has raised its notifications, so
            ' bound controls see the new date before the checkbox state.
            RaisePropertyChanged("EndDate_IsChecked")
            RaisePropertyChanged("EndDate_Visible")
            Me.PropertyModified("EndDate_IsChecked", oldValue, True)
        End Set
    End Property

#End Region

#Region "Identity"

    ''' <summary>
    ''' True when this item stands for the given plan.
    ''' </summary>
    Public Function Existing(ActivityPlan As Guid) As Boolean
        ' Compares through the ActivityPlan property, so the design-mode value and the lookup-row
        ' fallback take part in the match just as they do for binding.
        Return Me.ActivityPlan = ActivityPlan
    End Function

    Public Function Existing(Model As LKActivityPlanModel) As Boolean
        ' A Nothing model gives False without reading its key; otherwise the call goes to the Guid
        ' overload with the model's ActivityPlan key.
        Return Model IsNot Nothing AndAlso Existing(Model.ActivityPlan)
    End Function

#End Region

End Class
