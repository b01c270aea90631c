' Binds one activity plan record to the UI. The nullable VAT code and venue ID are read from the
' item model, or from the lookup view model when there is no item model. Writes go back to the
' item model, raise change notifications, and mark the item, its parent collection and this view
' model as modified. Each field has label, tooltip, visibility and checkbox companions that
' consult the user-customisation hooks before the language strings. The constructor wires the
' parent collection, item model and lookup model, then builds the child collection of plan years
' that AddActivityPlanYear extends, while lookup lists come from the parent collection and are
' narrowed by the Available properties.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanViewModel

#Region " Property Declarations "

    ''' <summary>
    ''' Read order is item model first, then the lookup view model's stored value, then an empty
    ''' nullable when neither exists; design mode returns a fixed parsed Guid before any model is
    ''' touched.
    ''' </summary>
    <VSEditor("tblActivityPlan", "VATCode")>
    Public Property VATCode() As Guid?
        Get
            If BootStrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    If ItemModel.VATCode.HasValue Then
                        Return ItemModel.VATCode
                    Else
                        Return New Guid?
                    End If
                ElseIf Not LKActivityPlanViewModel Is Nothing Then
                    ' The lookup view model is read by property name, so this string must match
                    ' its stored name; it is consulted only when no item model is attached.
                    Return LKActivityPlanViewModel.GetValue(Of Guid?)("VATCode")
                Else
                    Return New Guid?
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Without an item model the assignment is dropped silently, because there is nowhere
            ' to store it, so a lookup-only view model is effectively read-only for this field.
            If Not ItemModel Is Nothing Then
                ' The old value is captured before ChangePropertyValue updates the model, so
                ' PropertyModified receives the value from before the change.
                Dim orgValue As Guid? = ItemModel.VATCode
                ' Notifications fire only when ChangePropertyValue reports a change, and the
                ' Visible and lookup-selection properties are refreshed too, since both depend on
                ' VATCode.
                If ChangePropertyValue(Of Guid?)(ItemModel.VATCode, value, "VATCode") Then
                    RaisePropertyChanged("VATCode")
                    RaisePropertyChanged("VATCode_Visible")
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If
                ' The modified flags below run on every assignment, even an unchanged one:
                ' assigning Nothing over Nothing raises no PropertyChanged yet still marks the
                ' item, the parent collection (when attached) and this view model as modified.
                ItemModel.MarkAsModified()
                ' Only an attached view model pushes the flag to its parent collection; a detached
                ' one keeps it local.
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("VATCode", orgValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VATCode_Label() As String
        Get
            Dim langDsc As String = ""
            ' A user-defined label wins; otherwise the language string keyed VATCode is used, with
            ' the literal as its default text.
            If Not UserGetLabelDsc("VATCode", langDsc) Then
                langDsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return langDsc
        End Get
    End Property

    ''' <summary>
    ''' The checkbox has no backing field; it simply mirrors whether a VAT code is set.
    ''' </summary>
    Public Property VATCode_IsChecked As Boolean
        Get
            Return Me.VATCode.HasValue
        End Get
        Set(value As Boolean)

            Dim orgValue As Boolean = Me.VATCode.HasValue
            ' Unchecking goes through the VATCode setter, so it gets that setter's notifications
            ' and modified flags as well as the ones below.
            If Not value Then
                Me.VATCode = New Guid?
            Else
                ' With no available VAT codes the user is told to define one, and the setter exits
                ' before any notification or PropertyModified call, leaving VATCode unchanged.
                If AvailableVATCodeLK Is Nothing OrElse AvailableVATCodeLK.Count = 0 Then
                    DisplayMessage("Select " & VATCode_Label,
                                    "No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
                    Exit Property
                Else
                    ' Checking selects the first available entry: with three available codes,
                    ' index 0 is assigned to VATCode_VATCodeLK.
                    VATCode_VATCodeLK = AvailableVATCodeLK(0)
                End If
                RaisePropertyChanged("VATCode_VATCodeLK")
            End If
            RaisePropertyChanged("VATCode_IsChecked")
            RaisePropertyChanged("VATCode_Visible")
            ' PropertyModified is given the checkbox state from before the change, not the new
            ' value.
            PropertyModified("VATCode_IsChecked", orgValue, True)
        End Set
    End Property

    Public ReadOnly Property VATCode_Visible() As Boolean
        Get

            ' User code decides first; only when it returns Notspecified does the mode rule apply,
            ' and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In view mode an empty VAT code is hidden, while other modes show it: view
                    ' mode with Nothing gives False, an edit mode with Nothing gives True.
                    If ViewMode = TortenixCoreEnums.ModeEnum.ViewMode Then
                        If Not Me.VATCode.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property VATCode_ToolTip() As String
        Get
            ' A user tooltip is used unless it is empty; VB string comparison treats Nothing as
            ' equal to "", so a Nothing result also falls back to the language string.
            Dim tooltip = UserDefinedToolTip("VATCode")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Same read order as VATCode: item model, then the lookup view model by name, then an empty
    ''' nullable.
    ''' </summary>
    <VSEditor("tblActivityPlan", "VenueID")>
    Public Property VenueID() As Guid?
        Get
            If BootStrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    If ItemModel.VenueID.HasValue Then
                        Return ItemModel.VenueID
                    Else
                        Return New Guid?
                    End If
                ElseIf Not LKActivityPlanViewModel Is Nothing Then
                    Return LKActivityPlanViewModel.GetValue(Of Guid?)("VenueID")
                Else
                    Return New Guid?
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Same write rules as VATCode: ignored without an item model, notifications only on a
            ' real change, modified flags on every assignment.
            If Not ItemModel Is Nothing Then
                Dim orgValue As Guid? = ItemModel.VenueID
                If ChangePropertyValue(Of Guid?)(ItemModel.VenueID, value, "VenueID") Then
                    RaisePropertyChanged("VenueID")
                    RaisePropertyChanged("VenueID_Visible")
                    RaisePropertyChanged("VenueID_VenueIDLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("VenueID", orgValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VenueID_Label() As String
        Get
            Dim langDsc As String = ""
            If Not UserGetLabelDsc("VenueID", langDsc) Then
                ' User label first, otherwise the language string keyed VenueID with its literal
                ' default.
                langDsc = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            End If
            Return langDsc
        End Get
    End Property

    Public Property VenueID_IsChecked As Boolean
        Get
            Return Me.VenueID.HasValue
        End Get
        Set(value As Boolean)

            Dim orgValue As Boolean = Me.VenueID.HasValue
            ' Unchecking clears VenueID through its setter, which also raises that setter's own
            ' notifications.
            If Not value Then
                Me.VenueID = New Guid?
            Else
            End If
            RaisePropertyChanged("VenueID_IsChecked")
            RaisePropertyChanged("VenueID_Visible")
            ' The old checked state is passed, so the modification log sees the state before the
            ' change.
            PropertyModified("VenueID_IsChecked", orgValue, True)
        End Set
    End Property

    Public ReadOnly Property VenueID_Visible() As Boolean
        Get

            ' Same precedence as VATCode_Visible, keyed on VenueID: user code, then the view-mode
            ' rule, otherwise hidden.
            Select Case UserCodeCheckVisibility("VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ModeEnum.ViewMode Then
                        If Not Me.VenueID.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property VenueID_ToolTip() As String
        Get
            ' The user tooltip key is VenueID while the language key is VenueID_ToolTip.
            Dim tooltip = UserDefinedToolTip("VenueID")
            If tooltip = "" Then tooltip = XperiosLanguage.GetLanguageString("VenueID_ToolTip", "Enter Venue ID")
            Return tooltip
        End Get
    End Property

#Region " Properties for Objects "

    ''' <summary>
    ''' The constructor assigns this collection, and CurrentActivityPlanYearViewModel and
    ''' AddActivityPlanYear dereference it without a null check.
    ''' </summary>
    Public Property ActivityPlanYearViewModelCollection() As ActivityPlanYearViewModelCollection
        Get
            Return _ActivityPlanYearViewModelCollection
        End Get
        Set(ByVal value As ActivityPlanYearViewModelCollection)
            _ActivityPlanYearViewModelCollection = value
        End Set
    End Property


    ''' <summary>
    ''' The current selection lives on the child collection, not here, and the setter raises
    ''' PropertyChanged only when ChangePropertyValue reports that the selection changed.
    ''' </summary>
    Public Property CurrentActivityPlanYearViewModel() As ActivityPlanYearViewModel
        Get
            Return ActivityPlanYearViewModelCollection.CurrentListViewModel
        End Get
        Set(ByVal value As ActivityPlanYearViewModel)
            If ChangePropertyValue(Of ActivityPlanYearViewModel)(ActivityPlanYearViewModelCollection.CurrentListViewModel, value) Then RaisePropertyChanged("CurrentActivityPlanYearViewModel")
        End Set
    End Property

    ''' <summary>
    ''' DirectCast throws InvalidCastException when LKViewModel holds a different type and passes
    ''' Nothing through, which the VATCode and VenueID getters treat as no lookup.
    ''' </summary>
    Public ReadOnly Property LKActivityPlanViewModel() As LKActivityPlanViewModel
        Get
            Return DirectCast(LKViewModel, LKActivityPlanViewModel)
        End Get
    End Property

    ''' <summary>
    ''' The root is reached through the parent collection, so a view model with no parent collection
    ''' has no root.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property


#End Region


#End Region

#Region " New Methods "

    ''' <summary>
    ''' ParentCollection may be Nothing because the parent view model is read with a
    ''' null-conditional, but Attach must then be False, since VmList is reached without a null
    ''' check.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ActivityPlanViewModelCollection,
                   ByVal Attach As Boolean,
                   ByVal ItemModel As IBaseModel,
                   Optional ByVal LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ByVal ComplexViewModel As Boolean = False)
        MyBase.New()

        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel

        ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching registers this instance in the parent collection's VmList; AddActivityPlanYear
        ' uses the same flag so a new year joins this item's year collection.
        If Attach Then ParentCollection.VmList.Add(Me)
        ItemTypeDsc = "ActivityPlans"

        ' RootViewModel is passed to the child collection here and is Nothing whenever
        ' ParentCollection is Nothing; InitialiseViewModel is called afterwards, so the child
        ' collection already exists when it runs.
        ActivityPlanYearViewModelCollection = New ActivityPlanYearViewModelCollection(RootViewModel, Me)
        InitialiseViewModel()

    End Sub

#End Region

#Region " Instance Methods "

    ''' <summary>
    ''' The year is created in the item model first and then wrapped with Attach True so it enrols
    ''' itself in the year collection; ItemModel must not be Nothing.
    ''' </summary>
    Public Function AddActivityPlanYear() As ActivityPlanYearViewModel

        Dim model As ActivityPlanYearModel = ItemModel.AddActivityPlanYear()
        Dim vm As New ActivityPlanYearViewModel(Me.ActivityPlanYearViewModelCollection, True, model, Nothing, False)
        Modified = True
        ' The refresh runs after the new view model has attached itself, so the refreshed list
        ' includes it, and Last is passed as the current-record choice.
        ActivityPlanYearViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)
        Return vm

    End Function

#End Region

#Region " Different Mode Handlers "

    Private ReadOnly _activityPlanYearDiaryLookupLock As New SemaphoreSlim(1, 1)
    Private m_ScheduleMode As ScheduleModeEnum = ScheduleModeEnum.ViewMode


#End Region

#Region " Initialisation "

    ''' <summary>
    ''' A new lookup view model with a new lookup model replaces LKViewModel, so
    ''' LKActivityPlanViewModel returns an object rather than Nothing after initialisation.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()


        Dim rec As New LKActivityPlanViewModel()
        rec.LKActivityPlanModel = New LKActivityPlanModel()
        LKViewModel = rec

    End Sub

#End Region

    ''' <summary>
    ''' The description comes from the selected activity lookup; the null-conditional returns
    ''' Nothing when no activity is selected.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property Activity_ActivityDsc() As String
        Get
            If BootStrapper.IsDesignMode Then
                Return "(ActivityDsc Value)"
            Else
                Return Activity_ActivityLK?.ActivityDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Activity_ActivityDsc_Label() As String
        Get
            Dim langDsc As String = ""
            ' The user label key is Activity_ActivityDsc but the language key is ActivityDsc, so
            ' each lookup uses its own key.
            If Not UserGetLabelDsc("Activity_ActivityDsc", langDsc) Then langDsc = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            Return langDsc
        End Get
    End Property


#Region " LK Properties and Methods "

    ''' <summary>
    ''' Lookup lists belong to the parent collection when there is one, so all its items share one
    ''' list. The local field is returned only for items without a parent collection, and the setter
    ''' writes only that field, so a value set here is not seen through the getter while a parent
    ''' collection exists.
    ''' </summary>
    Public Property AcademicYearLK() As List(Of LKAcademicYearViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.AcademicYearLK
            Return m_AcademicYearLK
        End Get
        Set(ByVal value As List(Of LKAcademicYearViewModel))
            If ChangePropertyValue(Of List(Of LKAcademicYearViewModel))(m_AcademicYearLK, value) Then RaisePropertyChanged("AcademicYear")
        End Set
    End Property

    ''' <summary>
    ''' GetAvailableLK takes precedence and its result is copied into a new list by ToList;
    ''' otherwise the full list is narrowed by FilterLookup under the key AcademicYear; with
    ''' neither, Nothing is returned and callers must handle it.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK() As List(Of LKAcademicYearViewModel)
        Get
            Dim model = GetAvailableLK(Of LKAcademicYearViewModel)()
            If model IsNot Nothing Then Return model.ToList()
            If AcademicYearLK IsNot Nothing Then Return FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
            Return Nothing
        End Get
    End Property

    Public Property ActivityLK() As List(Of LKActivityViewModel)
        Get
            ' Same parent-first ownership as AcademicYearLK; Activity_ActivityDsc depends on the
            ' selection made from these entries.
            If ParentCollection IsNot Nothing Then Return ParentCollection.ActivityLK
            Return m_ActivityLK
        End Get
        Set(ByVal value As List(Of LKActivityViewModel))
            If ChangePropertyValue(Of List(Of LKActivityViewModel))(m_ActivityLK, value) Then RaisePropertyChanged("Activity")
        End Set
    End Property

    Public ReadOnly Property AvailableActivityLK() As List(Of LKActivityViewModel)
        Get
            ' Same fallback chain as AvailableAcademicYearLK, filtered under the key Activity.
            Dim model = GetAvailableLK(Of LKActivityViewModel)()
            If model IsNot Nothing Then Return model.ToList()
            If ActivityLK IsNot Nothing Then Return FilterLookup(Of LKActivityViewModel)("Activity", ActivityLK)
            Return Nothing
        End Get
    End Property

    Public Property ActivityRateLK() As List(Of LKActivityRateViewModel)
        Get
            ' Rates follow the same parent-first rule, so changing the parent's list changes it
            ' for every item in that collection.
            If ParentCollection IsNot Nothing Then Return ParentCollection.ActivityRateLK
            Return m_ActivityRateLK
        End Get
        Set(ByVal value As List(Of LKActivityRateViewModel))
            If ChangePropertyValue(Of List(Of LKActivityRateViewModel))(m_ActivityRateLK, value) Then RaisePropertyChanged("ActivityRate")
        End Set
    End Property

    Public ReadOnly Property AvailableActivityRateLK() As List(Of LKActivityRateViewModel)
        Get
            ' Filter key ActivityRate; a non-Nothing result from GetAvailableLK skips FilterLookup
            ' entirely, even when it is empty.
            Dim model = GetAvailableLK(Of LKActivityRateViewModel)()
            If model IsNot Nothing Then Return model.ToList()
            If ActivityRateLK IsNot Nothing Then Return FilterLookup(Of LKActivityRateViewModel)("ActivityRate", ActivityRateLK)
            Return Nothing
        End Get
    End Property

    Public Property AuditionLK() As List(Of LKAuditionViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.AuditionLK
            Return m_AuditionLK
        End Get
        Set(ByVal value As List(Of LKAuditionViewModel))
            If ChangePropertyValue(Of List(Of LKAuditionViewModel))(m_AuditionLK, value) Then RaisePropertyChanged("Audition")
        End Set
    End Property

    Public ReadOnly Property AvailableAuditionLK() As List(Of LKAuditionViewModel)
        Get
            Dim model = GetAvailableLK(Of LKAuditionViewModel)()
            If model IsNot Nothing Then Return model.ToList()
            If AuditionLK IsNot Nothing Then Return FilterLookup(Of LKAuditionViewModel)("Audition", AuditionLK)
            Return Nothing
        End Get
    End Property

    Public Property CentreLK() As List(Of LKCentreViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.CentreLK
            Return m_CentreLK
        End Get
        Set(ByVal value As List(Of LKCentreViewModel))
            If ChangePropertyValue(Of List(Of LKCentreViewModel))(m_CentreLK, value) Then RaisePropertyChanged("Centre")
        End Set
    End Property

    Public ReadOnly Property AvailableCentreLK() As List(Of LKCentreViewModel)
        Get
            ' An empty sequence from GetAvailableLK becomes an empty list rather than falling
            ' through to the full CentreLK list.
            Dim model = GetAvailableLK(Of LKCentreViewModel)()
            If model IsNot Nothing Then Return model.ToList()
            If CentreLK IsNot Nothing Then Return FilterLookup(Of LKCentreViewModel)("Centre", CentreLK)
            Return Nothing
        End Get
    End Property

    Public Property EventLK() As List(Of LKEventViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.EventLK
            Return m_EventLK
        End Get
        Set(ByVal value As List(Of LKEventViewModel))
            If ChangePropertyValue(Of List(Of LKEventViewModel))(m_EventLK, value) Then RaisePropertyChanged("Event")
        End Set
    End Property

    Public ReadOnly Property AvailableEventLK() As List(Of LKEventViewModel)
        Get
            Dim model = GetAvailableLK(Of LKEventViewModel)()
            If model IsNot Nothing Then Return model.ToList()
            If EventLK IsNot Nothing Then Return FilterLookup(Of LKEventViewModel)("Event", EventLK)
            Return Nothing
        End Get
    End Property

    Public Property ExamSessionLK() As List(Of LKExamSessionViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.ExamSessionLK
            Return m_ExamSessionLK
        End Get
        Set(ByVal value As List(Of LKExamSessionViewModel))
            If ChangePropertyValue(Of List(Of LKExamSessionViewModel))(m_ExamSessionLK, value) Then RaisePropertyChanged("ExamSession")
        End Set
    End Property

    Public ReadOnly Property AvailableExamSessionLK() As List(Of LKExamSessionViewModel)
        Get
            Dim model = GetAvailableLK(Of LKExamSessionViewModel)()
            If model IsNot Nothing Then Return model.ToList()
            If ExamSessionLK IsNot Nothing Then Return FilterLookup(Of LKExamSessionViewModel)("ExamSession", ExamSessionLK)
            Return Nothing
        End Get
    End Property

    Public Property GroupLK() As List(Of LKGroupViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.GroupLK
            Return m_GroupLK
        End Get
        Set(ByVal value As List(Of LKGroupViewModel))
            If ChangePropertyValue(Of List(Of LKGroupViewModel))(m_GroupLK, value) Then RaisePropertyChanged("Group")
        End Set
    End Property

    Public ReadOnly Property AvailableGroupLK() As List(Of LKGroupViewModel)
        Get
            Dim model = GetAvailableLK(Of LKGroupViewModel)()
            If model IsNot Nothing Then Return model.ToList()
            If GroupLK IsNot Nothing Then Return FilterLookup(Of LKGroupViewModel)("Group", GroupLK)
            Return Nothing
        End Get
    End Property

    Public Property LedgerCodeLK() As List(Of LKLedgerCodeViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.LedgerCodeLK
            Return m_LedgerCodeLK
        End Get
        Set(ByVal value As List(Of LKLedgerCodeViewModel))
            If ChangePropertyValue(Of List(Of LKLedgerCodeViewModel))(m_LedgerCodeLK, value) Then RaisePropertyChanged("LedgerCode")
        End Set
    End Property

    Public ReadOnly Property AvailableLedgerCodeLK() As List(Of LKLedgerCodeViewModel)
        Get
            Dim model = GetAvailableLK(Of LKLedgerCodeViewModel)()
            If model IsNot Nothing Then Return model.ToList()
            If LedgerCodeLK IsNot Nothing Then Return FilterLookup(Of LKLedgerCodeViewModel)("LedgerCode", LedgerCodeLK)
            Return Nothing
        End Get
    End Property

    Public Property ServiceTypeLK() As List(Of LKServiceTypeViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.ServiceTypeLK
            Return m_ServiceTypeLK
        End Get
        Set(ByVal value As List(Of LKServiceTypeViewModel))
            If ChangePropertyValue(Of List(Of LKServiceTypeViewModel))(m_ServiceTypeLK, value) Then RaisePropertyChanged("ServiceType")
        End Set
    End Property

    Public ReadOnly Property AvailableServiceTypeLK() As List(Of LKServiceTypeViewModel)
        Get
            Dim model = GetAvailableLK(Of LKServiceTypeViewModel)()
            If model IsNot Nothing Then Return model.ToList()
            If ServiceTypeLK IsNot Nothing Then Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType", ServiceTypeLK)
            Return Nothing
        End Get
    End Property

    Public Property VATCodeLK() As List(Of LKVATCodeViewModel)
        Get
            ' VAT codes follow the same parent-first rule; VATCode_IsChecked reads them through
            ' AvailableVATCodeLK.
            If ParentCollection IsNot Nothing Then Return ParentCollection.VATCodeLK
            Return m_VATCodeLK
        End Get
        Set(ByVal value As List(Of LKVATCodeViewModel))
            If ChangePropertyValue(Of List(Of LKVATCodeViewModel))(m_VATCodeLK, value) Then RaisePropertyChanged("VATCode")
        End Set
    End Property

    ''' <summary>
    ''' May return Nothing, which VATCode_IsChecked treats as an empty list when the box is checked.
    ''' </summary>
    Public ReadOnly Property AvailableVATCodeLK() As List(Of LKVATCodeViewModel)
        Get
            ' The first entry of this list is what VATCode_IsChecked selects, so the order
            ' returned by GetAvailableLK or FilterLookup decides the default VAT code.
            Dim model = GetAvailableLK(Of LKVATCodeViewModel)()
            If model IsNot Nothing Then Return model.ToList()
            If VATCodeLK IsNot Nothing Then Return FilterLookup(Of LKVATCodeViewModel)("VATCode", VATCodeLK)
            Return Nothing
        End Get
    End Property

    Public Property TaskResultLK() As List(Of LKTaskResultViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.TaskResultLK
            Return m_TaskResultLK
        End Get
        Set(ByVal value As List(Of LKTaskResultViewModel))
            If ChangePropertyValue(Of List(Of LKTaskResultViewModel))(m_TaskResultLK, value) Then RaisePropertyChanged("TaskResult")
        End Set
    End Property

    Public ReadOnly Property AvailableTaskResultLK() As List(Of LKTaskResultViewModel)
        Get
            ' Same fallback chain; the key passed to FilterLookup is the lookup name without the
            ' LK suffix, here TaskResult.
            Dim model = GetAvailableLK(Of LKTaskResultViewModel)()
            If model IsNot Nothing Then Return model.ToList()
            If TaskResultLK IsNot Nothing Then Return FilterLookup(Of LKTaskResultViewModel)("TaskResult", TaskResultLK)
            Return Nothing

        End Get
    End Property

    Public Property RegisterKeyLK() As List(Of LKRegisterKeyViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.RegisterKeyLK
            Return m_RegisterKeyLK
        End Get
        Set(ByVal value As List(Of LKRegisterKeyViewModel))
            If ChangePropertyValue(Of List(Of LKRegisterKeyViewModel))(m_RegisterKeyLK, value) Then RaisePropertyChanged("RegisterKey")
        End Set
    End Property

    Public ReadOnly Property AvailableRegisterKeyLK() As List(Of LKRegisterKeyViewModel)
        Get
            ' Filter key RegisterKey; Nothing comes back only when GetAvailableLK returns Nothing
            ' and no RegisterKeyLK list exists.
            Dim model = GetAvailableLK(Of LKRegisterKeyViewModel)()
            If model IsNot Nothing Then Return model.ToList()
            If RegisterKeyLK IsNot Nothing Then Return FilterLookup(Of LKRegisterKeyViewModel)("RegisterKey", RegisterKeyLK)
            Return Nothing
        End Get
    End Property

    Public Property LeaveReasonLK() As List(Of LKLeaveReasonViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.LeaveReasonLK
            Return m_LeaveReasonLK
        End Get
        Set(ByVal value As List(Of LKLeaveReasonViewModel))
            If ChangePropertyValue(Of List(Of LKLeaveReasonViewModel))(m_LeaveReasonLK, value) Then RaisePropertyChanged("LeaveReason")
        End Set
    End Property

    Public ReadOnly Property AvailableLeaveReasonLK() As List(Of LKLeaveReasonViewModel)
        Get
            Dim model = GetAvailableLK(Of LKLeaveReasonViewModel)()
            If model IsNot Nothing Then Return model.ToList()
            If LeaveReasonLK IsNot Nothing Then Return FilterLookup(Of LKLeaveReasonViewModel)("LeaveReason", LeaveReasonLK)
            Return Nothing
        End Get
    End Property

    Public Property AcademicYearTermLK() As List(Of LKAcademicYearTermViewModel)
        Get
            ' Terms are owned by the parent collection when present, like the academic years they
            ' sit alongside.
            If ParentCollection IsNot Nothing Then Return ParentCollection.AcademicYearTermLK
            Return m_AcademicYearTermLK
        End Get
        Set(ByVal value As List(Of LKAcademicYearTermViewModel))
            If ChangePropertyValue(Of List(Of LKAcademicYearTermViewModel))(m_AcademicYearTermLK, value) Then RaisePropertyChanged("AcademicYearTerm")
        End Set
    End Property

    Public ReadOnly Property AvailableAcademicYearTermLK() As List(Of LKAcademicYearTermViewModel)
        Get
            Dim model = GetAvailableLK(Of LKAcademicYearTermViewModel)()
            If model IsNot Nothing Then Return model.ToList()
            If AcademicYearTermLK IsNot Nothing Then Return FilterLookup(Of LKAcademicYearTermViewModel)("AcademicYearTerm", AcademicYearTermLK)
            Return Nothing
        End Get
    End Property

    Public Property TeacherLK() As List(Of LKTeacherViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.TeacherLK
            Return m_TeacherLK
        End Get
        Set(ByVal value As List(Of LKTeacherViewModel))
            If ChangePropertyValue(Of List(Of LKTeacherViewModel))(m_TeacherLK, value) Then RaisePropertyChanged("Teacher")
        End Set
    End Property

    Public ReadOnly Property AvailableTeacherLK() As List(Of LKTeacherViewModel)
        Get
            ' Filter key Teacher; callers get a fresh list from ToList when GetAvailableLK
            ' supplies the entries.
            Dim model = GetAvailableLK(Of LKTeacherViewModel)()
            If model IsNot Nothing Then Return model.ToList()
            If TeacherLK IsNot Nothing Then Return FilterLookup(Of LKTeacherViewModel)("Teacher", TeacherLK)
            Return Nothing
        End Get
    End Property

    Public Property TeacherContractLK() As List(Of LKTeacherContractViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.TeacherContractLK
            Return m_TeacherContractLK
        End Get
        Set(ByVal value As List(Of LKTeacherContractViewModel))
            If ChangePropertyValue(Of List(Of LKTeacherContractViewModel))(m_TeacherContractLK, value) Then RaisePropertyChanged("TeacherContract")
        End Set
    End Property

    Public ReadOnly Property AvailableTeacherContractLK() As List(Of LKTeacherContractViewModel)
        Get
            ' Filter key TeacherContract, following the same three-step fallback as the other
            ' lookups.
            Dim model = GetAvailableLK(Of LKTeacherContractViewModel)()
            If model IsNot Nothing Then Return model.ToList()
            If TeacherContractLK IsNot Nothing Then Return FilterLookup(Of LKTeacherContractViewModel)("TeacherContract", TeacherContractLK)
            Return Nothing
        End Get
    End Property

#End Region

    Private m_ActivityPlanYearsLoaded As New List(Of Guid)

End Class
