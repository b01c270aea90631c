' Supplies the checkbox, visibility and display-text state that a form binds to for a tuition
' applicant's optional fields. Each IsChecked setter turns a nullable field off or gives it a
' starting value, raises change notices for the checkbox and its visibility, and then reports the
' change through PropertyModified. Visible and Formatted getters first ask the user-code hooks,
' UserCodeCheckVisibility and UserGetFormattedValue, and fall back to the default rules below only
' when those hooks give no answer.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel

#Region "Properties"



    ''' <summary>
    ''' The checked state is derived from AcademicYear having a value. Unchecking clears it.
    ''' Checking selects the first entry of AvailableAcademicYearLK, but an empty lookup only shows
    ''' a message and leaves AcademicYear unset, so the getter still returns False.
    ''' </summary>
    Public Overrides Property AcademicYear_IsChecked As Boolean
        Get
            Return AcademicYear.HasValue
        End Get
        Set(value As Boolean)
            ' The prior state is captured before any assignment so that PropertyModified receives
            ' the state as it was before this set.
            Dim OldValue As Boolean = AcademicYear.HasValue
            If value = False Then
                AcademicYear = Nothing
            Else
                If AvailableAcademicYearLK.Count = 0 Then
                    DisplayMessage("Select " & AcademicYear_Label, "No 'Academic Years' found. Please close this form and define at least one 'Academic Year' in order to select this option")
                Else
                    AcademicYear_AcademicYearLK = AvailableAcademicYearLK.Item(0)
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
            End If
            ' These notices are raised on every path, including the empty-lookup path, so a bound
            ' checkbox re-reads the getter and unticks itself when no year could be chosen.
            RaisePropertyChanged("AcademicYear_IsChecked")
            RaisePropertyChanged("AcademicYear_Visible")

            PropertyModified("AcademicYear_IsChecked", OldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' Hidden and Visible come straight from the hook. VisibleIfSelected hides the field
            ' only in Insert mode while AcademicYear is empty, and shows it in every other mode.
            ' Any other enum value falls through to the final False.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfSelected
                    If ViewMode = ViewModeEnum.Insert Then
                        If AcademicYear Is Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property AcceptedDate_Formatted As String
        Get
            Dim Result As String = ""
            ' The hook returns True when it has filled Result itself. Otherwise a set date is
            ' formatted as two-digit day, culture-abbreviated month and two-digit year, using the
            ' current UI culture. An unset date gives an empty string.
            If UserGetFormattedValue("AcceptedDate", Result) = False Then
                If AcceptedDate.HasValue = True Then
                    Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcceptedDate)
                End If
            End If
            Return Result
        End Get
    End Property



    Public Overrides Property AcceptedDate_IsChecked As Boolean
        Get
            Return AcceptedDate.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = AcceptedDate.HasValue
            ' Checking stamps today's date with the time part removed, replacing any earlier date.
            ' Unchecking sets the date to Nothing.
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











    ''' <summary>
    ''' The default text maps single-letter codes to labels, so "S" gives "Shared Lesson". Nothing,
    ''' and any code outside G, I, S and U, gives an empty string.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_Formatted As String
        Get
            Dim Result As String = ""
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



    Public Overrides ReadOnly Property ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfSelected
                    If ViewMode = ViewModeEnum.Insert Then
                        ' In Visual Basic, comparing a string with "" is also True when the string
                        ' is Nothing, so both an unset and an empty plan type are hidden in Insert
                        ' mode.
                        If ActivityPlanType = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property








    ''' <summary>
    ''' Follows the AcademicYear_IsChecked pattern: unchecking clears ActivityRate, and checking
    ''' picks the first AvailableActivityRateLK entry. An empty lookup shows a message and leaves
    ''' the rate unset.
    ''' </summary>
    Public Overrides Property ActivityRate_IsChecked As Boolean
        Get
            Return ActivityRate.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ActivityRate.HasValue
            If value = False Then
                ActivityRate = Nothing
            Else
                If AvailableActivityRateLK.Count = 0 Then
                    DisplayMessage("Select " & ActivityRate_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
                Else
                    ActivityRate_ActivityRateLK = AvailableActivityRateLK.Item(0)
                    RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
            End If
            RaisePropertyChanged("ActivityRate_IsChecked")
            RaisePropertyChanged("ActivityRate_Visible")

            PropertyModified("ActivityRate_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Follows the same visibility rules as the other fields. ActivityRate is hidden in Insert mode
    ''' only while it has no value.
    ''' </summary>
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



#End Region

End Class
