Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Properties"
    ''' <summary>
    ''' This is a typed view over ItemModelBase; both refer to one stored model. ItemModelBase must
    ''' therefore hold a TuitionApplicantModel or Nothing.
    ''' </summary>
    Public Shadows Property ItemModel As TuitionApplicantModel
        Get
            Return ItemModelBase
        End Get
        Set(value As TuitionApplicantModel)
            ItemModelBase = value
        End Set
    End Property

    Public Overrides Property AcademicYear As Guid?
        Get
            ' In design mode the getter returns a fixed value and never reads ItemModel or the
            ' lookup view model.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf ItemModel IsNot Nothing Then
                ' If the model's value is empty, execution falls through to Return Nothing below.
                ' The lookup view model is read only when there is no ItemModel at all. It never
                ' fills a gap in an existing model.
                Dim XtmpValue As Guid? = ItemModel.AcademicYear
                If XtmpValue.HasValue = True Then
                    Return ItemModel.AcademicYear
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("AcademicYear")
            End If

            Return Nothing
        End Get
        Set(value As Guid?)
            ' With no ItemModel the assignment is dropped. Nothing is raised, nothing is marked
            ' dirty and PropertyModified is not called.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.AcademicYear

                ' OldValue is read before this call so that PropertyModified receives the value
                ' from before the change. Notifications are raised only when the value really
                ' changed. The model, the parent collection and Modified are marked dirty on every
                ' call, including assignments of the same value.
                If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") = True Then
                    RaisePropertyChanged("AcademicYear")
                    ' Visibility is raised again because, in insert mode, VisibleIfSelected
                    ' depends on whether a value is set.
                    RaisePropertyChanged("AcademicYear_Visible")
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ItemModel.MarkAsModified()
                ' ParentCollection is marked only for an attached item.
                If Me.Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("AcademicYear", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property AcademicYear_Label As String
        Get
            Dim Result As String = ""
            ' A user-supplied label wins. Otherwise the language table is asked, with the English
            ' text as its default.
            If UserGetLabelDsc("AcademicYear", Result) = False Then
                Result = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return Result
        End Get
    End Property

    Public Overrides Property AcademicYear_IsChecked As Boolean
        Get
            ' Ticked means a value is present; no separate flag is stored.
            Return AcademicYear.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = AcademicYear.HasValue
            If value = False Then
                AcademicYear = Nothing
            Else
                ' With an empty lookup list the value stays Nothing, so IsChecked reads False
                ' again. The notifications below still run, so a bound tick box returns to
                ' unticked.
                If AvailableAcademicYearLK.Count = 0 Then
                    DisplayMessage("Select " & AcademicYear_Label, "No 'Academic Years' found. Please close this form and define at least one 'Academic Year' in order to select this option")
                Else
                    ' Ticking always picks the first academic year in the available list.
                    AcademicYear_AcademicYearLK = AvailableAcademicYearLK.Item(0)
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
            End If
            RaisePropertyChanged("AcademicYear_IsChecked")
            RaisePropertyChanged("AcademicYear_Visible")

            ' OldValue is the ticked state before the change. It is passed as the previous value
            ' of the IsChecked property, not of AcademicYear.
            PropertyModified("AcademicYear_IsChecked", OldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfSelected
                    ' VisibleIfSelected hides the field only in insert mode while no academic year
                    ' is set. In every other view mode the field is shown. A visibility value not
                    ' listed here falls through to False.
                    If ViewMode = ViewModeEnum.Insert Then
                        If AcademicYear Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property AcademicYear_ToolTip As String
        Get
            ' Tool tips come only from user-defined text. Unlike labels, they have no
            ' language-table fallback.
            Dim Result As String = UserDefinedToolTip("AcademicYear")
            If Result = "" Then Result = ""
            Return Result
        End Get
    End Property

    Public ReadOnly Property AcceptedDate_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("AcceptedDate", Result) = False Then
                If AcceptedDate.HasValue = True Then
                    ' The month abbreviation follows the current UI culture rather than the
                    ' formatting culture. Day and year are two digits each. A user formatter runs
                    ' first, and an empty date gives an empty string.
                    Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcceptedDate)
                End If
            End If
            Return Result
        End Get
    End Property

    Public Overrides Property AcceptedDate As Date?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"

            ElseIf ItemModel IsNot Nothing Then
                Dim XtmpValue As Date? = ItemModel.AcceptedDate
                If XtmpValue.HasValue = True Then
                    Return ItemModel.AcceptedDate
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Date?)("AcceptedDate")
            End If

            Return Nothing
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.AcceptedDate

                If ChangePropertyValue(ItemModel.AcceptedDate, value, "AcceptedDate") = True Then
                    RaisePropertyChanged("AcceptedDate")
                    ' AcceptedDate_Formatted is derived from AcceptedDate, so it must be raised
                    ' whenever the date changes.
                    RaisePropertyChanged("AcceptedDate_Formatted")
                    RaisePropertyChanged("AcceptedDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("AcceptedDate", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property AcceptedDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("AcceptedDate", Result) = False Then
                Result = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If
            Return Result
        End Get
    End Property

    Public Overrides Property AcceptedDate_IsChecked As Boolean
        Get
            ' Ticked means a date is present. Unticking therefore removes the date itself.
            Return AcceptedDate.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = AcceptedDate.HasValue
            ' CType(Nothing, Date?) keeps the If operator typed as Date?. With a bare Nothing the
            ' result would be typed as Date, and unticking would store the default date instead of
            ' clearing the value. Ticking stores today's local date with the time part removed.
            AcceptedDate = If(value = True, Date.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("AcceptedDate_IsChecked")
            RaisePropertyChanged("AcceptedDate_Visible")

            PropertyModified("AcceptedDate_IsChecked", OldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property AcceptedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcceptedDate")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfSelected
                    If ViewMode = ViewModeEnum.Insert Then
                        If AcceptedDate Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property AcceptedDate_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("AcceptedDate")
            If Result = "" Then Result = ""
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Activity is a non-nullable Guid. It has no tick box, and its getter returns the model value
    ''' without a HasValue check.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Activity")> Public Property Activity As Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Activity
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Guid)("Activity")
            End If

            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.Activity

                If ChangePropertyValue(ItemModel.Activity, value, "Activity") = True Then
                    ' Activity_Visible is not raised here because its result does not depend on
                    ' the Activity value.
                    RaisePropertyChanged("Activity")
                    RaisePropertyChanged("Activity_ActivityLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("Activity", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Activity_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Activity", Result) = False Then
                Result = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Activity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                ' For Activity, VisibleIfSelected shows the field in every view mode.
                Case CheckVisibilityEnum.VisibleIfSelected
                    Dim XViewMode As ViewModeEnum = ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Activity_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Activity")
            If Result = "" Then Result = ""
            Return Result
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "ActivityPlan")> Public Property ActivityPlan As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf ItemModel IsNot Nothing Then
                Dim XtmpValue As Guid? = ItemModel.ActivityPlan
                If XtmpValue.HasValue = True Then
                    Return ItemModel.ActivityPlan
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("ActivityPlan")
            End If

            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.ActivityPlan

                If ChangePropertyValue(ItemModel.ActivityPlan, value, "ActivityPlan") = True Then
                    RaisePropertyChanged("ActivityPlan")
                    RaisePropertyChanged("ActivityPlan_Visible")
                    RaisePropertyChanged("ActivityPlan_ActivityPlanLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("ActivityPlan", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityPlan_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlan", Result) = False Then
                Result = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return Result
        End Get
    End Property

    Public Property ActivityPlan_IsChecked As Boolean
        Get
            Return ActivityPlan.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ActivityPlan.HasValue
            ' Ticking alone assigns nothing. ActivityPlan_IsChecked stays False until a plan is
            ' set some other way; only unticking changes the value here.
            If value = False Then
                ActivityPlan = Nothing
            End If
            RaisePropertyChanged("ActivityPlan_IsChecked")
            RaisePropertyChanged("ActivityPlan_Visible")

            PropertyModified("ActivityPlan_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfSelected
                    If ViewMode = ViewModeEnum.Insert Then
                        If ActivityPlan Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ActivityPlan")
            If Result = "" Then Result = ""
            Return Result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_Formatted As String
        Get
            Dim Result As String = ""
            ' A user formatter takes precedence. Otherwise each one-letter plan type code maps to
            ' a fixed English text. Any other code, including an empty string, shows as blank.
            If UserGetFormattedValue("ActivityPlanType", Result) = False Then
                If ActivityPlanType Is Nothing Then
                    Result = ""
                Else
                    Select Case ActivityPlanType
                        Case "G"
                            Result = "Group Lesson"
                        Case "I"
                            Result = "Individual Lesson"
                        Case "S"
                            Result = "Shared Lesson"
                        Case "U"
                            Result = "Undefined"
                        Case Else
                            Result = ""
                    End Select
                End If
            End If
            Return Result
        End Get
    End Property

    Public Overrides Property ActivityPlanType As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return "G"

            ElseIf ItemModel IsNot Nothing Then
                ' Unlike the Guid? properties, the plan type getter returns the model value as it
                ' is, even when it is Nothing or empty.
                Return ItemModel.ActivityPlanType
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("ActivityPlanType")
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so the plan type cannot be cleared to Nothing through
            ' this setter. An empty string is still stored.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ActivityPlanType

                If ChangePropertyValue(ItemModel.ActivityPlanType, value, "ActivityPlanType") = True Then
                    ' ActivityPlanType_Formatted is raised along with the value because the
                    ' displayed text is derived from the code.
                    RaisePropertyChanged("ActivityPlanType")
                    RaisePropertyChanged("ActivityPlanType_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("ActivityPlanType", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ActivityPlanType_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanType", Result) = False Then
                Result = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
            Return Result
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfSelected
                    If ViewMode = ViewModeEnum.Insert Then
                        ' In VB a Nothing string compares equal to "", so this hides the field
                        ' both when the plan type is empty and when it is missing.
                        If ActivityPlanType = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_GroupLesson")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                ' These sub-option visibilities treat VisibleIfSelected as visible, whatever plan
                ' type is currently chosen.
                Case CheckVisibilityEnum.VisibleIfSelected
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_IndividualLesson")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfSelected
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_SharedLesson")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfSelected
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_Undefined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType_Undefined")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfSelected
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityPlanType_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ActivityPlanType")
            If Result = "" Then Result = ""
            Return Result
        End Get
    End Property

    Public Overrides Property ActivityRate As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf ItemModel IsNot Nothing Then
                Dim XtmpValue As Guid? = ItemModel.ActivityRate
                If XtmpValue.HasValue = True Then
                    Return ItemModel.ActivityRate
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("ActivityRate")
            End If

            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.ActivityRate

                If ChangePropertyValue(ItemModel.ActivityRate, value, "ActivityRate") = True Then
                    RaisePropertyChanged("ActivityRate")
                    RaisePropertyChanged("ActivityRate_Visible")
                    RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("ActivityRate", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ActivityRate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityRate", Result) = False Then
                Result = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return Result
        End Get
    End Property

    Public Overrides Property ActivityRate_IsChecked As Boolean
        Get
            Return ActivityRate.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ActivityRate.HasValue
            If value = False Then
                ActivityRate = Nothing
            Else
                ' As with academic years, when no activity rates exist the value stays Nothing.
                ' IsChecked then reads False after the notifications below.
                If AvailableActivityRateLK.Count = 0 Then
                    DisplayMessage("Select " & ActivityRate_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
                Else
                    ' Ticking always picks the first activity rate in the available list.
                    ActivityRate_ActivityRateLK = AvailableActivityRateLK.Item(0)
                    RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
            End If
            RaisePropertyChanged("ActivityRate_IsChecked")
            RaisePropertyChanged("ActivityRate_Visible")

            PropertyModified("ActivityRate_IsChecked", OldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfSelected
                    If ViewMode = ViewModeEnum.Insert Then
                        If ActivityRate Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityRate_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ActivityRate")
            If Result = "" Then Result = ""
            Return Result
        End Get
    End Property

    Public Overrides Property AdditionalInformationForm As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf ItemModel IsNot Nothing Then
                Dim XtmpValue As Guid? = ItemModel.AdditionalInformationForm
                If XtmpValue.HasValue = True Then
                    Return ItemModel.AdditionalInformationForm
                End If
            ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("AdditionalInformationForm")
            End If

            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.AdditionalInformationForm

                If ChangePropertyValue(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") = True Then
                    RaisePropertyChanged("AdditionalInformationForm")
                    RaisePropertyChanged("AdditionalInformationForm_Visible")
                    RaisePropertyChanged("AdditionalInformationForm_FormLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("AdditionalInformationForm", OldValue, True)
            End If
        End Set
    End Property

#End Region

End Class
