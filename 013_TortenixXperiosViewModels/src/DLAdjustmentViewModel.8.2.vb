Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports System.Linq
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel
    Inherits ContactLedgerViewModel
    Public Property ActivityRate_ActivityRateLK As LKActivityRateViewModel
        Get
            ' With no ActivityRate there is nothing to resolve. Every derived ActivityRate_* value
            ' below then falls back to Nothing, 0 or "".
            If ActivityRate Is Nothing Then Return Nothing

            ' The parent's type must be exactly ActivityRateViewModel, since GetType Is does not
            ' match subclasses. With no ParentCollection the ?. chain yields Nothing, the test is
            ' False, and the normal lookup path runs.
            Dim myLinkSourceModelPlural = ParentCollection?.ParentUpdateableViewModel?.GetType Is GetType(ActivityRateViewModel)
            ' When aggregated under an ActivityRateViewModel, its own LK is returned as is. The
            ' cache, the lookup lists and the ActivityRate ID are not consulted.
            If myLinkSourceModelPlural Then
                'We Are Aggregated from an LK handled in a plural context
                Return CType(ParentCollection.ParentUpdateableViewModel, ActivityRateViewModel).LKActivityRateViewModel
            Else
                'we are from a normal context
                If ParentCollection IsNot Nothing Then
                    If ParentCollection.ActivityRateLK Is Nothing Then Return Nothing
                Else
                    If ActivityRateLK Is Nothing Then Return Nothing
                End If
                ' The cached item is reused only while its ID still equals ActivityRate, so
                ' changing ActivityRate forces a fresh scan on the next read.
                If m_ActivityRate_ActivityRateLK Is Nothing OrElse m_ActivityRate_ActivityRateLK.ID <> ActivityRate Then
                    If ParentCollection IsNot Nothing Then
                        ' This is a linear scan in which the first item with a matching ID wins;
                        ' any later duplicates are ignored.
                        For Each itm In ParentCollection.ActivityRateLK
                            If itm.ID = ActivityRate Then
                                m_ActivityRate_ActivityRateLK = itm
                                Exit For
                            End If
                        Next
                    Else
                        For Each itm In ActivityRateLK
                            If itm.ID = ActivityRate Then
                                m_ActivityRate_ActivityRateLK = itm
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' If no item matched, the cache is not updated by the scan above.
                Return m_ActivityRate_ActivityRateLK
            End If

        End Get
        Set(ByVal Value As LKActivityRateViewModel)
            m_ActivityRate_ActivityRateLK = Value
            ' Setting Nothing only clears the cache. ActivityRate keeps its value and nothing is
            ' marked modified, so the next read looks the item up again.
            If m_ActivityRate_ActivityRateLK Is Nothing Then
            Else
                ' An unset ActivityRate is adopted as well as a differing one, so the first
                ' assignment of an item always writes the ID and marks the record modified.
                ' Assigning an item whose ID already matches changes nothing.
                If ActivityRate <> m_ActivityRate_ActivityRateLK.ID OrElse ActivityRate Is Nothing Then
                    ActivityRate = m_ActivityRate_ActivityRateLK.ID
                    ' An attached record reports its change through the parent collection rather
                    ' than its own Modified flag.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The display name takes no label, format or visibility rule of its own; it only mirrors the
    ''' resolved lookup item.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DisplayName() As String
        Get
            ' Design mode returns a fixed sample so the designer never needs the lookup list.
            If Bootstrapper.IsDesignMode = True Then Return "(DisplayName)"
            Dim myLK = ActivityRate_ActivityRateLK
            If myLK Is Nothing Then Return Nothing
            Return myLK.DisplayName
        End Get
    End Property
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property ActivityRate_ActivityRateDsc() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ActivityRateDsc Value)"
            Dim myLK = ActivityRate_ActivityRateLK
            If myLK Is Nothing Then Return Nothing
            Return myLK.ActivityRateDsc
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateDsc_Label() As String
        Get
            Dim strReturn As String = ""
            ' A user-supplied label wins. Otherwise the language string for the key is used, with
            ' the English text passed alongside it.
            If UserGetLabelDsc("ActivityRate_ActivityRateDsc", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible() As Boolean
        Get
            ' The visibility rule is the same for every field. Never and Always are fixed. Dinamic
            ' shows the field, except in Print view when the value is empty. Any other result
            ' hides it.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Print Then
                        ' VB string equality treats Nothing as "", so an unresolved rate hides
                        ' this field in Print view the same way an empty description does.
                        If ActivityRate_ActivityRateDsc = "" Then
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
    ''' <summary>
    ''' The MaxLength of 1 matches the single-letter codes mapped in
    ''' ActivityRate_ActivityRateType_Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateType() As String
        Get
            ' The design sample "D" is one of the mapped codes, so the designer shows "Direct
            ' Tuition Charge".
            If Bootstrapper.IsDesignMode = True Then Return "D"
            Dim myLK = ActivityRate_ActivityRateLK
            If myLK Is Nothing Then Return Nothing
            Return myLK.ActivityRateType
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateType_Formatted() As String
        Get
            Dim strReturn As String = ""
            ' A user formatter replaces the whole mapping, including for empty values. The
            ' built-in text is used only when it returns False.
            If UserGetFormattedValue("ActivityRate_ActivityRateType", strReturn) = False Then
                ' A comparison with Nothing is also True for "", so both an empty and a missing
                ' code give "".
                If ActivityRate_ActivityRateType = Nothing Then Return ""
                ' Only the listed single-letter codes get text. Any other code formats as ""
                ' rather than echoing the raw letter.
                Select Case ActivityRate_ActivityRateType
                    Case "D"
                        Return "Direct Tuition Charge"
                    Case "G"
                        Return "Group Membership Charge"
                    Case "H"
                        Return "Hire Charge"
                    Case "S"
                        Return "Indirect Tuition Charge"
                    Case "W"
                        Return "Workshop"
                    Case Else
                        Return ""
                End Select
            Else
                Return strReturn
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateType_Label() As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("ActivityRate_ActivityRateType", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Print Then
                        If ActivityRate_ActivityRateType = "" Then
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
    Public ReadOnly Property ActivityRate_ActivityRateType_DirectTuitionCharge_Visible() As Boolean
        Get
            ' With no value to test, Dinamic behaves exactly like Always for these per-option
            ' flags.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_DirectTuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateType_GroupMembershipCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_GroupMembershipCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateType_HireCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_IndirectTuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateType_Workshop_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_Workshop")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The MaxLength of 1 matches the single-letter codes mapped in
    ''' ActivityRate_ActivityRateChargeBasis_Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis() As String
        Get
            ' The design sample "H" is one of the mapped codes, so the designer shows "Charge per
            ' Hour".
            If Bootstrapper.IsDesignMode = True Then Return "H"
            Dim myLK = ActivityRate_ActivityRateLK
            If myLK Is Nothing Then Return Nothing
            Return myLK.ActivityRateChargeBasis
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted() As String
        Get
            Dim strReturn As String = ""
            If UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", strReturn) = False Then
                If ActivityRate_ActivityRateChargeBasis = Nothing Then Return ""
                ' Only the listed single-letter codes get text. Any other code formats as ""
                ' rather than echoing the raw letter.
                Select Case ActivityRate_ActivityRateChargeBasis
                    Case "H"
                        Return "Charge per Hour"
                    Case "M"
                        Return "Monthly"
                    Case "P"
                        Return "ProvisionRate"
                    Case "S"
                        Return "Charge per Session"
                    Case "T"
                        Return "Charge per Term"
                    Case "Y"
                        Return "Charge per Year/Provision"
                    Case Else
                        Return ""
                End Select
            Else
                Return strReturn
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label() As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Print Then
                        If ActivityRate_ActivityRateChargeBasis = "" Then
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
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible() As Boolean
        Get
            ' The key suffixes here (HourlyRate, SessionRate, TermRate, YearRate) are not derived
            ' from the formatted texts. Any user code must use these exact strings, and renaming
            ' the property does not rename the key.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_HourlyRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Monthly_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Monthly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_ProvisionRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_ProvisionRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_SessionRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_SessionRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_TermRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_TermRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_YearRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_YearRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The MaxLength of 1 matches the single-letter codes mapped in
    ''' ActivityRate_ActivityPlanType_Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityPlanType() As String
        Get
            ' The design sample "C" is one of the mapped codes, so the designer shows "Classroom
            ' Lesson".
            If Bootstrapper.IsDesignMode = True Then Return "C"
            Dim myLK = ActivityRate_ActivityRateLK
            If myLK Is Nothing Then Return Nothing
            Return myLK.ActivityPlanType
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityPlanType_Formatted() As String
        Get
            Dim strReturn As String = ""
            If UserGetFormattedValue("ActivityRate_ActivityPlanType", strReturn) = False Then
                If ActivityRate_ActivityPlanType = Nothing Then Return ""
                ' Only the listed single-letter codes get text. Any other code formats as ""
                ' rather than echoing the raw letter.
                Select Case ActivityRate_ActivityPlanType
                    Case "C"
                        Return "Classroom Lesson"
                    Case "F"
                        Return "First Period"
                    Case "G"
                        Return "Group Lesson"
                    Case "I"
                        Return "Individual Lesson"
                    Case "M"
                        Return "Misc"
                    Case "S"
                        Return "Shared Lesson"
                    Case "U"
                        Return "Undefined"
                    Case Else
                        Return ""
                End Select
            Else
                Return strReturn
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityPlanType_Label() As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("ActivityRate_ActivityPlanType", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityPlanType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Print Then
                        If ActivityRate_ActivityPlanType = "" Then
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
    Public ReadOnly Property ActivityRate_ActivityPlanType_ClassroomLesson_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_ClassroomLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityPlanType_FirstPeriod_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_FirstPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityPlanType_GroupLesson_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_GroupLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityPlanType_IndividualLesson_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_IndividualLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityPlanType_Misc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Misc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityPlanType_SharedLesson_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_SharedLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityPlanType_Undefined_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Undefined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblActivityRate", "Duration")>
    Public ReadOnly Property ActivityRate_Duration() As Integer
        Get
            ' The design sample is non-zero, so the Print-view visibility test keeps it visible.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim myLK = ActivityRate_ActivityRateLK
            ' Return Nothing in an Integer property yields 0, so a missing lookup reads as a
            ' duration of 0.
            If myLK Is Nothing Then Return Nothing
            Return myLK.Duration
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Duration_Label() As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc("ActivityRate_Duration", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Duration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dinamic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Print Then
                        ' Because a missing lookup also reads as 0 (see ActivityRate_Duration), a
                        ' real zero duration and an unresolved rate are both hidden in Print view.
                        If ActivityRate_Duration = 0 Then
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
End Class
