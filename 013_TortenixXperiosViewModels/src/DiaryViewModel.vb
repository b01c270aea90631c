Imports System.IO
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModel
    Inherits ListModifyItemBaseViewModel


#Region "LookupOnly Declarations"

    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private m_AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
    Private m_AssessmentLK As List(Of LKAssessmentViewModel)
    Private m_CentreLK As List(Of LKCentreViewModel)
    Private m_ConsultationEventBookingLK As List(Of LKConsultationEventBookingViewModel)
    Private m_ConsultationEventSessionLK As List(Of LKConsultationEventSessionViewModel)
    Private m_RegisterKeyLK As List(Of LKRegisterKeyViewModel)
    Private m_TaskResultLK As List(Of LKTaskResultViewModel)
    Private m_TeacherLK As List(Of LKTeacherViewModel)
    Private m_TeacherContractLK As List(Of LKTeacherContractViewModel)

#End Region

    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
    Private m_AcademicYearTerm_AcademicYearTermLK As LKAcademicYearTermViewModel
    Private m_ActivityPlanYear_ActivityPlanYearLK As LKActivityPlanYearViewModel
    Private m_Assessment_AssessmentLK As LKAssessmentViewModel
    Private m_CentreID_CentreLK As LKCentreViewModel
    Private m_ConsultationEventBooking_ConsultationEventBookingLK As LKConsultationEventBookingViewModel
    Private m_ConsultationEventSession_ConsultationEventSessionLK As LKConsultationEventSessionViewModel
    Private m_OriginalDiaryID_DiaryLK As LKDiaryViewModel
    Private m_EventDelegate_EventDelegateLK As LKEventDelegateViewModel
    Private m_GroupMemberID_GroupMemberLK As LKGroupMemberViewModel
    Private m_RegisterKey_RegisterKeyLK As LKRegisterKeyViewModel
    Private m_SchoolID_SchoolLK As LKSchoolViewModel
    Private m_TaskResult_TaskResultLK As LKTaskResultViewModel
    Private m_TeacherID_TeacherLK As LKTeacherViewModel
    Private m_TeacherContract_TeacherContractLK As LKTeacherContractViewModel
    Private m_TuitionApplicant_TuitionApplicantLK As LKTuitionApplicantViewModel
    Private m_VenueRoom_VenueRoomLK As LKVenueRoomViewModel
    Private m_OrgStartDateTime As Date?
    Private m_OwningCalendarId As String
    Private m_OwningResourceId As String
    Private m_ActivityPlanViewModel As ActivityPlanViewModel
    Private m_ActivityPlanYearViewModel As ActivityPlanYearViewModel
    Private m_ChildPupilDiaryViewModelList As ObservableCollection(Of DiaryViewModel)
    ''' <summary>
    ''' This type is only used to create labels and load lookup values.
    ''' When viewing a task that is a Support Session for a Study Club.
    ''' The owning teacher would be the Support Teacher, and this property gets set
    ''' to his LK so his name can be used as the label instead of the study club name
    ''' </summary>
    Private m_LKTeacherViewModel As LKTeacherViewModel
    ''' <summary>
    ''' When showing a Study Club Task in Staff View, the following message will be displayed:
    ''' "This task may not be amended, to amend this task click here to view this task in the Support Teacher(s) Diary"
    ''' </summary>
    Private m_SelectedTeacherDiaryViewModel As DiaryViewModel
    Private m_TeacherNames As String
    Private m_RegisterKeyList_Visible As Boolean
    Private m_UpdatedRegisterKey As LKRegisterKeyViewModel


#Region "TeacherPayClaimViewModelCollection"
    ''' <summary>
    ''' Represents the TeacherPayClaim collection In a Diary parent/child relationship
    ''' </summary>
    ''' <remarks></remarks>
    Private m_TeacherPayClaimViewModelCollection As TeacherPayClaimViewModelCollection
#End Region

#Region "Tasks"
    Private m_TeacherPayClaimLoaded As Boolean
    Private m_TeacherPayClaimExpanded As Boolean
#End Region

    'Recurring
    Private _RootActivityId As String
    Private _OriginalOccurrenceStart As Date
    Private _OriginalOccurrenceEnd As Date
    Private _IsOccurrenceDeleted As Boolean
    Private _VariantProperties As String
    Private _RecurrenceVersion As String
    Private _ReminderEnabled As Boolean
    Private _ReminderInterval As Integer
    Private _IsTimeZoneNeutral As Boolean
    Private _Recurrence As String

    Private m_DiaryCommand As Object

#Region "ItemModel"

    ''' <summary>
    ''' Represents the <see cref="DiaryModel">DiaryModel</see> object.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Property ItemModel() As DiaryModel
        Get
            ' CType throws InvalidCastException if the base holds any type other than
            ' DiaryModel; Nothing passes through as Nothing.
            Return CType(Me.ItemModelBase, DiaryModel)
        End Get
        Set(ByVal value As DiaryModel)
            ' The typed model is stored in the shared base slot, so ItemModel and
            ' ItemModelBase always refer to the same object.
            Me.ItemModelBase = value
        End Set
    End Property
#End Region

#Region "ParentCollection"

    Public Shadows ReadOnly Property ParentCollection As DiaryViewModelCollection
        Get
            ' Only meaningful while Attached; the setters check Attached before touching this
            ' collection.
            Return CType(Me.ParentListCollection, DiaryViewModelCollection)
        End Get
    End Property
#End Region


#Region "AcademicYear Property"
    ' This item expects the attached ItemModel to have a property called
    ' "AcademicYear" of type "System.Guid?" (Nullable Guid)

    <VSEditor("tblDiary", "AcademicYear")>
    Public Property AcademicYear As Nullable(Of Guid)
        Get
            ' Design mode always returns a value, so in the designer the field, its IsChecked
            ' and its Visible all read as set.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf Not Me.ItemModel Is Nothing Then
                ' When an item model is attached but holds no value, the getter drops through
                ' to Nothing; the lookup diary view model is consulted only when no item model
                ' is attached at all.
                If Me.ItemModel.AcademicYear.HasValue Then Return Me.ItemModel.AcademicYear

            ElseIf Not Me.LKDiaryViewModel Is Nothing Then
                ' This fallback is read-only: the setter ignores it, so the value can only be
                ' changed once an item model is attached.
                Return Me.LKDiaryViewModel.GetValue(Of Guid?)("AcademicYear")
            End If

            Return Nothing
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not Me.ItemModel Is Nothing Then
                ' Captured before ChangePropertyValue so that PropertyModified receives the
                ' value as it was before this assignment.
                Dim variableOldValue As Nullable(Of Guid) = Me.ItemModel.AcademicYear

                ' Note: Change "Me.ItemModel.AcademicYear" to reflect 
                ' the DiaryModel property.
                If Me.ChangePropertyValue(Me.ItemModel.AcademicYear, value, "AcademicYear") Then
                    ' Visible and the selected lookup both derive from this value, so they are
                    ' refreshed together; these notifications fire only when
                    ' ChangePropertyValue reports an actual change.
                    Me.RaisePropertyChanged("AcademicYear")
                    Me.RaisePropertyChanged("AcademicYear_Visible")
                    Me.RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If

                ' From here on the item is marked modified whether or not ChangePropertyValue
                ' reported a change, so assigning the current value still flags the entry, its
                ' parent collection and the property log for saving.
                Me.ItemModel.MarkAsModified()

                ' A detached view model has no parent collection to flag, so only attached
                ' items propagate the modified state upward.
                If Me.Attached Then Me.ParentCollection.Modified = True

                Me.Modified = True

                Me.PropertyModified("AcademicYear", variableOldValue, True)
            End If
        End Set


    End Property

    ''' <summary>
    ''' A user label from the data dictionary wins; the language file, with a built-in default
    ''' text, is used only when no user label exists.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim s As String = ""

            'look in the datadictionary for the name associated with this column 
            If Not Me.UserGetLabelDsc("AcademicYear", s) Then

                'if it has not been overridden by a user value get the default value from the language file 
                s = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")

            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' Checked state is derived from the value itself, not stored, so it can never disagree
    ''' with HasValue.
    ''' </summary>
    Public Property AcademicYear_IsChecked As Boolean
        Get
            Return Me.AcademicYear.HasValue
        End Get
        Set(value As Boolean)
            Dim wasOn As Boolean = Me.AcademicYear.HasValue

            ' Ticking always replaces any current value with the first available lookup row,
            ' even when a value was already set; with no rows a message is shown and the value
            ' stays as it was.
            If Not value Then
                'Clear Value
                Me.AcademicYear = Nothing

            ElseIf Me.AvailableAcademicYearLK.Count = 0 Then
                'Display Message Saying they need to add values to the lookup table
                '"Academic Year" required, but there are no values to select as default in the lookup table
                BaseViewModel.DisplayMessage("Select " & Me.AcademicYear_Label, "No 'Academic Years' found. Please close this form and define at least one 'Academic Year' in order to select this option")


            Else
                'Initialise to 1st Lookup Row
                Me.AcademicYear_AcademicYearLK = Me.AvailableAcademicYearLK.Item(0)
                'tableDep is given the default value here, which is then picked up in the load
                Me.RaisePropertyChanged("AcademicYear_AcademicYearLK")

            End If

            ' Raised on every path, including the empty-lookup one, so a bound checkbox
            ' re-reads HasValue and drops back to unticked when no default could be assigned.
            Me.RaisePropertyChanged("AcademicYear_IsChecked")
            Me.RaisePropertyChanged("AcademicYear_Visible")
            ' The old state is logged as a Boolean, so unticking a field that had a value
            ' records wasOn = True.
            Me.PropertyModified("AcademicYear_IsChecked", wasOn, True)
        End Set

    End Property

    ''' <summary>
    ''' User code decides first: Hide or Show is final, Notspecified falls through to view-mode
    ''' logic, and any other result hides the field.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Uses AcademicYear Custom Logic here.

                    Select Case Me.ViewMode

                        'Hide if Null
                        Case ViewModeEnum.View_DisplayModeOnly
                            ' In display-only mode an empty academic year is hidden because
                            ' there is nothing to display; every other view mode shows it so a
                            ' value can be entered.
                            Return If(Not Me.AcademicYear.HasValue, False, True)

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim s As String

            Dim Column As String = "AcademicYear"

            ' VB compares Nothing equal to "", so both a missing and an empty user tooltip
            ' fall back to the language file text.
            s = UserDefinedToolTip(Column)

            If s = "" Then s = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")

            Return s
        End Get
    End Property

#End Region

#Region "AcademicYearTerm Property"
    ' This item expects the attached ItemModel to have a property called
    ' "AcademicYearTerm" of type "System.Guid?" (Nullable Guid)

    <VSEditor("tblDiary", "AcademicYearTerm")>
    Public Property AcademicYearTerm As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf Not Me.ItemModel Is Nothing Then
                ' Same rule as AcademicYear: an attached model with no term returns Nothing
                ' without consulting the lookup diary view model.
                If Me.ItemModel.AcademicYearTerm.HasValue Then Return Me.ItemModel.AcademicYearTerm

            ElseIf Not Me.LKDiaryViewModel Is Nothing Then
                ' Read-only fallback; the setter below writes only to an attached item model.
                Return Me.LKDiaryViewModel.GetValue(Of Guid?)("AcademicYearTerm")
            End If

            Return Nothing
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not Me.ItemModel Is Nothing Then
                ' Captured before the assignment so PropertyModified logs the previous term.
                Dim variableOldValue As Nullable(Of Guid) = Me.ItemModel.AcademicYearTerm

                ' Note: Change "Me.ItemModel.AcademicYearTerm" to reflect 
                ' the DiaryModel property.
                If Me.ChangePropertyValue(Me.ItemModel.AcademicYearTerm, value, "AcademicYearTerm") Then
                    Me.RaisePropertyChanged("AcademicYearTerm")
                    Me.RaisePropertyChanged("AcademicYearTerm_Visible")
                    Me.RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")
                End If

                ' Runs even when the term did not change, so reassigning the same value still
                ' marks the entry for saving.
                Me.ItemModel.MarkAsModified()

                If Me.Attached Then Me.ParentCollection.Modified = True

                Me.Modified = True

                Me.PropertyModified("AcademicYearTerm", variableOldValue, True)
            End If
        End Set


    End Property

    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            Dim s As String = ""

            'look in the datadictionary for the name associated with this column 
            If Not Me.UserGetLabelDsc("AcademicYearTerm", s) Then

                'if it has not been overridden by a user value get the default value from the language file 
                s = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")

            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' Ticking picks the first available term, unticking clears it; an empty term lookup shows
    ''' a message and leaves the value unset.
    ''' </summary>
    Public Property AcademicYearTerm_IsChecked As Boolean
        Get
            Return Me.AcademicYearTerm.HasValue
        End Get
        Set(value As Boolean)
            Dim wasOn As Boolean = Me.AcademicYearTerm.HasValue

            If Not value Then
                'Clear Value
                Me.AcademicYearTerm = Nothing

            ElseIf Me.AvailableAcademicYearTermLK.Count = 0 Then
                'Display Message Saying they need to add values to the lookup table
                '"Academic Year Term" required, but there are no values to select as default in the lookup table
                BaseViewModel.DisplayMessage("Select " & Me.AcademicYearTerm_Label, "No 'Academic Year Terms' found. Please close this form and define at least one 'Academic Year Term' in order to select this option")


            Else
                'Initialise to 1st Lookup Row
                Me.AcademicYearTerm_AcademicYearTermLK = Me.AvailableAcademicYearTermLK.Item(0)
                'tableDep is given the default value here, which is then picked up in the load
                Me.RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")

            End If

            ' Raised on every path so the checkbox and visibility re-read the real value after
            ' a failed default.
            Me.RaisePropertyChanged("AcademicYearTerm_IsChecked")
            Me.RaisePropertyChanged("AcademicYearTerm_Visible")
            Me.PropertyModified("AcademicYearTerm_IsChecked", wasOn, True)
        End Set

    End Property

    Public ReadOnly Property AcademicYearTerm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYearTerm")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Uses AcademicYearTerm Custom Logic here.

                    Select Case Me.ViewMode

                        'Hide if Null
                        Case ViewModeEnum.View_DisplayModeOnly
                            ' Display-only mode hides an empty term; all other view modes show
                            ' it.
                            Return If(Not Me.AcademicYearTerm.HasValue, False, True)

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ToolTip As String
        Get
            Dim s As String

            Dim Column As String = "AcademicYearTerm"

            ' Nothing and "" both count as no user tooltip here.
            s = UserDefinedToolTip(Column)

            If s = "" Then s = XperiosLanguage.GetLanguageString("AcademicYearTerm_ToolTip", "Enter Academic Year Term")

            Return s
        End Get
    End Property

#End Region

#Region "ActivityPlanYear Property"
    ' This item expects the attached ItemModel to have a property called
    ' "ActivityPlanYear" of type "System.Guid?" (Nullable Guid)

    <VSEditor("tblDiary", "ActivityPlanYear")>
    Public Property ActivityPlanYear As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf Not Me.ItemModel Is Nothing Then
                ' An attached model with no value returns Nothing; the lookup diary view model
                ' is only read when no item model exists.
                If Me.ItemModel.ActivityPlanYear.HasValue Then Return Me.ItemModel.ActivityPlanYear

            ElseIf Not Me.LKDiaryViewModel Is Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Guid?)("ActivityPlanYear")
            End If

            Return Nothing
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not Me.ItemModel Is Nothing Then
                ' Captured before the assignment so PropertyModified receives the previous
                ' activity plan year.
                Dim variableOldValue As Nullable(Of Guid) = Me.ItemModel.ActivityPlanYear

                ' Note: Change "Me.ItemModel.ActivityPlanYear" to reflect 
                ' the DiaryModel property.
                If Me.ChangePropertyValue(Me.ItemModel.ActivityPlanYear, value, "ActivityPlanYear") Then
                    Me.RaisePropertyChanged("ActivityPlanYear")
                    Me.RaisePropertyChanged("ActivityPlanYear_Visible")
                    Me.RaisePropertyChanged("ActivityPlanYear_ActivityPlanYearLK")
                End If

                ' Applied even when the value was unchanged.
                Me.ItemModel.MarkAsModified()

                If Me.Attached Then Me.ParentCollection.Modified = True

                Me.Modified = True

                Me.PropertyModified("ActivityPlanYear", variableOldValue, True)
            End If
        End Set


    End Property

    Public ReadOnly Property ActivityPlanYear_Label As String
        Get
            Dim s As String = ""

            'look in the datadictionary for the name associated with this column 
            If Not Me.UserGetLabelDsc("ActivityPlanYear", s) Then

                'if it has not been overridden by a user value get the default value from the language file 
                s = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")

            End If

            Return s
        End Get
    End Property

    Public Property ActivityPlanYear_IsChecked As Boolean
        Get
            Return Me.ActivityPlanYear.HasValue
        End Get
        Set(value As Boolean)
            Dim wasOn As Boolean = Me.ActivityPlanYear.HasValue

            ' Only unticking does anything here; ticking assigns no value, so when the field
            ' is empty the checkbox re-reads HasValue as False after the notifications below
            ' and stays unticked.
            If Not value Then
                'Clear Value
                Me.ActivityPlanYear = Nothing
            End If

            Me.RaisePropertyChanged("ActivityPlanYear_IsChecked")
            Me.RaisePropertyChanged("ActivityPlanYear_Visible")
            Me.PropertyModified("ActivityPlanYear_IsChecked", wasOn, True)
        End Set

    End Property

    Public ReadOnly Property ActivityPlanYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityPlanYear")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Uses ActivityPlanYear Custom Logic here.

                    Select Case Me.ViewMode

                        'Hide if Null
                        Case ViewModeEnum.View_DisplayModeOnly
                            ' Display-only mode hides an empty activity plan year.
                            Return If(Not Me.ActivityPlanYear.HasValue, False, True)

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_ToolTip As String
        Get
            Dim s As String

            Dim Column As String = "ActivityPlanYear"

            s = UserDefinedToolTip(Column)

            If s = "" Then s = XperiosLanguage.GetLanguageString("ActivityPlanYear_ToolTip", "Enter Activity Plan Year")

            Return s
        End Get
    End Property

#End Region

#Region "AdhocPayment Property"
    ' This item expects the attached ItemModel to have a property called
    ' "AdhocPayment" of type "System.Decimal" (Decimal)

    <VSEditor("tblDiary", "AdhocPayment")>
    Public Property AdhocPayment As Decimal
        Get
            ' Design mode returns a non-zero amount, so the display-only visibility rule below
            ' does not hide the field in the designer.
            If Bootstrapper.IsDesignMode Then Return 1D

            If Not Me.ItemModel Is Nothing Then
                ' This field has no null state: an attached model's amount is returned as is,
                ' including 0, and the lookup diary view model is read only without a model.
                Return Me.ItemModel.AdhocPayment

            ElseIf Not Me.LKDiaryViewModel Is Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Decimal)("AdhocPayment")
            End If

            Return 0D
        End Get
        Set(ByVal value As Decimal)
            If Not Me.ItemModel Is Nothing Then
                Dim variableOldValue As Decimal = Me.ItemModel.AdhocPayment

                ' Note: Change "Me.ItemModel.AdhocPayment" to reflect 
                ' the DiaryModel property.
                If Me.ChangePropertyValue(Me.ItemModel.AdhocPayment, value, "AdhocPayment") Then
                    Me.RaisePropertyChanged("AdhocPayment")
                    ' The formatted text is derived from the amount, so it must be refreshed
                    ' whenever the amount changes.
                    Me.RaisePropertyChanged("AdhocPayment_Formatted")
                End If

                ' Marks the entry modified even when the amount was unchanged.
                Me.ItemModel.MarkAsModified()

                If Me.Attached Then Me.ParentCollection.Modified = True

                Me.Modified = True

                Me.PropertyModified("AdhocPayment", variableOldValue, True)
            End If
        End Set


    End Property


    Public ReadOnly Property AdhocPayment_Formatted As String
        Get
            Dim s As String = ""

            ' A user formatter takes precedence; otherwise {0:c} uses the current culture,
            ' e.g. 1234.5 becomes 1,234.50 with that culture's currency symbol and grouping.
            If Not Me.UserGetFormattedValue("AdhocPayment", s) Then
                'Do Standard Formatting
                s = String.Format("{0:c}", Me.AdhocPayment)
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property AdhocPayment_Label As String
        Get
            Dim s As String = ""

            'look in the datadictionary for the name associated with this column 
            If Not Me.UserGetLabelDsc("AdhocPayment", s) Then

                'if it has not been overridden by a user value get the default value from the language file 
                s = XperiosLanguage.GetLanguageString("AdhocPayment", "Adhoc Payment")

            End If

            Return s
        End Get
    End Property


    Public ReadOnly Property AdhocPayment_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdhocPayment")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Uses AdhocPayment Custom Logic here.

                    Select Case Me.ViewMode

                        'Hide if Null
                        Case ViewModeEnum.View_DisplayModeOnly
                            ' Zero is treated as empty in display-only mode, so a genuine zero
                            ' payment is hidden there too.
                            Return If(Me.AdhocPayment = 0D, False, True)

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property AdhocPayment_ToolTip As String
        Get
            Dim s As String

            Dim Column As String = "AdhocPayment"

            s = UserDefinedToolTip(Column)

            If s = "" Then s = XperiosLanguage.GetLanguageString("AdhocPayment_ToolTip", "Enter Adhoc Payment")

            Return s
        End Get
    End Property


#End Region

#Region "AllDayEvent Property"
    ' This item expects the attached ItemModel to have a property called
    ' "AllDayEvent" of type "System.Boolean" (Boolean)


    <VSEditor("tblDiary", "AllDayEvent")>
    Public Property AllDayEvent As Boolean
        Get
            ' A design-time False keeps the designer layout as a timed entry.
            If Bootstrapper.IsDesignMode Then Return False

            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.AllDayEvent

            ElseIf Not Me.LKDiaryViewModel Is Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Boolean)("AllDayEvent")
            End If

            Return False
        End Get
        Set(ByVal value As Boolean)
            If Not Me.ItemModel Is Nothing Then
                ' Only AllDayEvent itself is re-raised on change, because its visibility does
                ' not depend on its value.
                Dim variableOldValue As Boolean = Me.ItemModel.AllDayEvent

                ' Note: Change "Me.ItemModel.AllDayEvent" to reflect 
                ' the DiaryModel property.
                If Me.ChangePropertyValue(Me.ItemModel.AllDayEvent, value, "AllDayEvent") Then Me.RaisePropertyChanged("AllDayEvent")

                ' Applied even when the flag was unchanged.
                Me.ItemModel.MarkAsModified()

                If Me.Attached Then Me.ParentCollection.Modified = True

                Me.Modified = True

                Me.PropertyModified("AllDayEvent", variableOldValue, True)
            End If
        End Set


    End Property


    Public ReadOnly Property AllDayEvent_Label As String
        Get
            Dim s As String = ""

            'look in the datadictionary for the name associated with this column 
            If Not Me.UserGetLabelDsc("AllDayEvent", s) Then

                'if it has not been overridden by a user value get the default value from the language file 
                s = XperiosLanguage.GetLanguageString("AllDayEvent", "All Day Event")

            End If

            Return s
        End Get
    End Property


    Public ReadOnly Property AllDayEvent_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AllDayEvent")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Uses AllDayEvent Custom Logic here.

                    Select Case Me.ViewMode

                        ' Unlike the other fields, the flag is not hidden in display-only
                        ' mode; a False value is still shown.
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property AllDayEvent_ToolTip As String
        Get
            Dim s As String

            Dim Column As String = "AllDayEvent"

            s = UserDefinedToolTip(Column)

            If s = "" Then s = XperiosLanguage.GetLanguageString("AllDayEvent_ToolTip", "Enter All Day Event")

            Return s
        End Get
    End Property


#End Region

#Region "Assessment Property"
    ' This item expects the attached ItemModel to have a property called
    ' "Assessment" of type "System.Guid?" (Nullable Guid)

    <VSEditor("tblDiary", "Assessment")>
    Public Property Assessment As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf Not Me.ItemModel Is Nothing Then
                ' An attached model without an assessment returns Nothing; the lookup diary
                ' view model is read only when no item model exists.
                If Me.ItemModel.Assessment.HasValue Then Return Me.ItemModel.Assessment

            ElseIf Not Me.LKDiaryViewModel Is Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Guid?)("Assessment")
            End If

            Return Nothing
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not Me.ItemModel Is Nothing Then
                ' Captured before the assignment so PropertyModified logs the previous
                ' assessment.
                Dim variableOldValue As Nullable(Of Guid) = Me.ItemModel.Assessment

                ' Note: Change "Me.ItemModel.Assessment" to reflect 
                ' the DiaryModel property.
                If Me.ChangePropertyValue(Me.ItemModel.Assessment, value, "Assessment") Then
                    Me.RaisePropertyChanged("Assessment")
                    Me.RaisePropertyChanged("Assessment_Visible")
                    Me.RaisePropertyChanged("Assessment_AssessmentLK")
                End If

                ' Runs even when the assessment did not change.
                Me.ItemModel.MarkAsModified()

                If Me.Attached Then Me.ParentCollection.Modified = True

                Me.Modified = True

                Me.PropertyModified("Assessment", variableOldValue, True)
            End If
        End Set


    End Property

    Public ReadOnly Property Assessment_Label As String
        Get
            Dim s As String = ""

            'look in the datadictionary for the name associated with this column 
            If Not Me.UserGetLabelDsc("Assessment", s) Then

                'if it has not been overridden by a user value get the default value from the language file 
                s = XperiosLanguage.GetLanguageString("Assessment", "Assessment")

            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' Ticking picks the first available assessment, unticking clears it; an empty assessment
    ''' lookup shows a message and leaves the value unset.
    ''' </summary>
    Public Property Assessment_IsChecked As Boolean
        Get
            Return Me.Assessment.HasValue
        End Get
        Set(value As Boolean)
            Dim wasOn As Boolean = Me.Assessment.HasValue

            If Not value Then
                'Clear Value
                Me.Assessment = Nothing

            ElseIf Me.AvailableAssessmentLK.Count = 0 Then
                'Display Message Saying they need to add values to the lookup table
                '"Assessment" required, but there are no values to select as default in the lookup table
                BaseViewModel.DisplayMessage("Select " & Me.Assessment_Label, "No 'Assessments' found. Please close this form and define at least one 'Assessment' in order to select this option")


            Else
                'Initialise to 1st Lookup Row
                Me.Assessment_AssessmentLK = Me.AvailableAssessmentLK.Item(0)
                'tableDep is given the default value here, which is then picked up in the load
                Me.RaisePropertyChanged("Assessment_AssessmentLK")

            End If

            ' Raised on every path so the bound checkbox reflects whether a value was actually
            ' assigned.
            Me.RaisePropertyChanged("Assessment_IsChecked")
            Me.RaisePropertyChanged("Assessment_Visible")
            Me.PropertyModified("Assessment_IsChecked", wasOn, True)
        End Set

    End Property


    Public ReadOnly Property Assessment_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Assessment")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Uses Assessment Custom Logic here.

                    Select Case Me.ViewMode

                        'Hide if Null
                        Case ViewModeEnum.View_DisplayModeOnly
                            ' Display-only mode hides an empty assessment.
                            Return If(Not Me.Assessment.HasValue, False, True)

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Assessment_ToolTip As String
        Get
            Dim s As String

            Dim Column As String = "Assessment"

            s = UserDefinedToolTip(Column)

            If s = "" Then s = XperiosLanguage.GetLanguageString("Assessment_ToolTip", "Enter Assessment")

            Return s
        End Get
    End Property


#End Region

#Region "BreakAllowance Property"
    ' This item expects the attached ItemModel to have a property called
    ' "BreakAllowance" of type "System.Int32" (Integer)

    <VSEditor("tblDiary", "BreakAllowance")>
    Public Property BreakAllowance As Integer
        Get
            ' Design mode returns a non-zero allowance so the field stays visible in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return 1

            If Not Me.ItemModel Is Nothing Then
                ' The allowance is not nullable, so there is no IsChecked pair; 0 stands for
                ' "not set" in the visibility rule below.
                Return Me.ItemModel.BreakAllowance

            ElseIf Not Me.LKDiaryViewModel Is Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Integer)("BreakAllowance")
            End If

            Return 0
        End Get
        Set(ByVal value As Integer)
            If Not Me.ItemModel Is Nothing Then
                ' Captured before the assignment so PropertyModified logs the previous
                ' allowance.
                Dim variableOldValue As Integer = Me.ItemModel.BreakAllowance

                ' Note: Change "Me.ItemModel.BreakAllowance" to reflect 
                ' the DiaryModel property.
                If Me.ChangePropertyValue(Me.ItemModel.BreakAllowance, value, "BreakAllowance") Then Me.RaisePropertyChanged("BreakAllowance")

                ' Applied even when the allowance was unchanged.
                Me.ItemModel.MarkAsModified()

                If Me.Attached Then Me.ParentCollection.Modified = True

                Me.Modified = True

                Me.PropertyModified("BreakAllowance", variableOldValue, True)
            End If
        End Set


    End Property


    Public ReadOnly Property BreakAllowance_Label As String
        Get
            Dim s As String = ""

            'look in the datadictionary for the name associated with this column 
            If Not Me.UserGetLabelDsc("BreakAllowance", s) Then

                'if it has not been overridden by a user value get the default value from the language file 
                s = XperiosLanguage.GetLanguageString("BreakAllowance", "Break Allowance")

            End If

            Return s
        End Get
    End Property


    Public ReadOnly Property BreakAllowance_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("BreakAllowance")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Uses BreakAllowance Custom Logic here.

                    Select Case Me.ViewMode

                        'Hide if Null
                        Case ViewModeEnum.View_DisplayModeOnly
                            ' Zero counts as empty in display-only mode, so a real zero
                            ' allowance is hidden there.
                            Return If(Me.BreakAllowance = 0, False, True)

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property BreakAllowance_ToolTip As String
        Get
            Dim s As String

            Dim Column As String = "BreakAllowance"

            s = UserDefinedToolTip(Column)

            If s = "" Then s = XperiosLanguage.GetLanguageString("BreakAllowance_ToolTip", "Enter Break Allowance")

            Return s
        End Get
    End Property


#End Region

#Region "CentreID Property"
    ' This item expects the attached ItemModel to have a property called
    ' "CentreID" of type "System.Guid?" (Nullable Guid)

    <VSEditor("tblDiary", "CentreID")>
    Public Property CentreID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf Not Me.ItemModel Is Nothing Then
                ' An attached model without a centre returns Nothing; the lookup diary view
                ' model is read only when no item model exists.
                If Me.ItemModel.CentreID.HasValue Then Return Me.ItemModel.CentreID

            ElseIf Not Me.LKDiaryViewModel Is Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Guid?)("CentreID")
            End If

            Return Nothing
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not Me.ItemModel Is Nothing Then
                ' Captured before the assignment so PropertyModified logs the previous centre.
                Dim variableOldValue As Nullable(Of Guid) = Me.ItemModel.CentreID

                ' Note: Change "Me.ItemModel.CentreID" to reflect 
                ' the DiaryModel property.
                If Me.ChangePropertyValue(Me.ItemModel.CentreID, value, "CentreID") Then
                    Me.RaisePropertyChanged("CentreID")
                    Me.RaisePropertyChanged("CentreID_Visible")
                    Me.RaisePropertyChanged("CentreID_CentreLK")
                End If

                ' Runs even when the centre did not change.
                Me.ItemModel.MarkAsModified()

                If Me.Attached Then Me.ParentCollection.Modified = True

                Me.Modified = True

                Me.PropertyModified("CentreID", variableOldValue, True)
            End If
        End Set


    End Property

    Public ReadOnly Property CentreID_Label As String
        Get
            Dim s As String = ""

            'look in the datadictionary for the name associated with this column 
            If Not Me.UserGetLabelDsc("CentreID", s) Then

                'if it has not been overridden by a user value get the default value from the language file 
                s = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")

            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' Checked state is derived from CentreID.HasValue rather than stored.
    ''' </summary>
    Public Property CentreID_IsChecked As Boolean
        Get
            Return Me.CentreID.HasValue
        End Get
        Set(value As Boolean)
            Dim wasOn As Boolean = Me.CentreID.HasValue

            ' Ticking always selects the first available centre, replacing any current one;
            ' with no centres a message is shown and nothing is assigned.
            If Not value Then
                'Clear Value
                Me.CentreID = Nothing

            ElseIf Me.AvailableCentreLK.Count = 0 Then
                'Display Message Saying they need to add values to the lookup table
                '"Centre" required, but there are no values to select as default in the lookup table
                BaseViewModel.DisplayMessage("Select " & Me.CentreID_Label, "No 'Centres' found. Please close this form and define at least one 'Centre' in order to select this option")


            Else
                'Initialise to 1st Lookup Row
                Me.CentreID_CentreLK = Me.AvailableCentreLK.Item(0)
                'tableDep is given the default value here, which is then picked up in the load
                Me.RaisePropertyChanged("CentreID_CentreLK")

            End If

            ' Raised on every path so the checkbox unticks again when no centre could be
            ' assigned.
            Me.RaisePropertyChanged("CentreID_IsChecked")
            Me.RaisePropertyChanged("CentreID_Visible")
            Me.PropertyModified("CentreID_IsChecked", wasOn, True)
        End Set

    End Property


#End Region

End Class
