' Exposes the linked activity rate's four pupil discount rates and its billing method on the group
' member view model, each as a read-only value with companion formatted, label and visibility
' properties. Every value getter returns a fixed sample in design mode and otherwise reads through
' ActivityRate_ActivityRateLK with a null-conditional access. The formatted, label and visibility
' properties each ask a user hook first (UserGetFormattedValue, UserGetLabelDsc or
' UserCodeCheckVisibility) and use their built-in rule only when the hook gives no answer. The
' visibility rule then turns on ViewMode and, outside edit, add and search modes, on whether the
' value is empty or zero. The two billing method options have their own visibility keys, which
' consult only the user hook.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Core.MediaRenderEngine.MediaContext
Imports Tortenix.Galsania.DataProxy
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.ViewModels.PupilActivityViewModel
Imports SkiaSharp

Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "LK Related records..."
#Region "ActivityRate_ActivityRateLK..."

#Region "ActivityRate_OfferInstallments..."


#End Region ' ActivityRate_OfferInstallments...

#Region "ActivityRate_FreePeriods..."





#Region "ActivityRate_FreePeriods_AcademicYear..."


#End Region ' ActivityRate_FreePeriods_AcademicYear...

#Region "ActivityRate_FreePeriods_None..."


#End Region ' ActivityRate_FreePeriods_None...

#Region "ActivityRate_FreePeriods_Term..."


#End Region ' ActivityRate_FreePeriods_Term...

#Region "ActivityRate_FreePeriods_Year..."


#End Region ' ActivityRate_FreePeriods_Year...

#End Region ' ActivityRate_FreePeriods...

#Region "ActivityRate_OfferTermBreakStart..."




#End Region ' ActivityRate_OfferTermBreakStart...

#Region "ActivityRate_OfferDelivery..."




#End Region ' ActivityRate_OfferDelivery...

#Region "ActivityRate_RequestDeposit..."




#End Region ' ActivityRate_RequestDeposit...

#Region "ActivityRate_DiscountIfPupilInCentreTuition..."

    ''' <summary>
    ''' Read-only view of the centre tuition discount on the linked activity rate, stored as a
    ''' fraction that the formatted property turns into a percentage; the VSEditor arguments tie it
    ''' to the DiscountIfPupilInCentreTuition column of tblActivityRate.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")> Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition As Single
        Get
            ' The design sample of 1 renders as 100.00 % through the P2 format, and it also makes
            ' the field visible in every mode.
            If IsDesignMode Then
                Return 1
            Else
                ' The ?. access stops at the link, so no member of the activity rate is read when
                ' ActivityRate_ActivityRateLK is Nothing.
                Return Me.ActivityRate_ActivityRateLK?.DiscountIfPupilInCentreTuition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the discount: a user-supplied format wins, and otherwise the
    ''' culture-dependent P2 percentage of the value is used.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Formatted As String
        Get
            Dim sOut = ""
            ' The default runs only when UserGetFormattedValue returns False; on True, sOut is
            ' returned as the call left it, starting from the empty string set just above.
            If Not UserGetFormattedValue(NameOf(ActivityRate_DiscountIfPupilInCentreTuition), sOut) Then
                ' The P2 format multiplies by 100 and keeps two decimals, so a stored 0.125 shows
                ' as 12.50 % and the design-mode value 1 shows as 100.00 %. The exact symbol and
                ' spacing follow the current culture.
                sOut = $"{ActivityRate_DiscountIfPupilInCentreTuition:P2}"
            End If
            Return sOut
        End Get
    End Property

    ''' <summary>
    ''' Caption for the discount field, from a user label if one exists and otherwise from the
    ''' language table.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Label As String
        Get
            Dim sOut = ""
            ' NameOf keeps the key passed to the label hook in step with the property name, so
            ' renaming the property also renames the key the hook sees.
            If Not UserGetLabelDsc(NameOf(ActivityRate_DiscountIfPupilInCentreTuition), sOut) Then
                ' The language key is the column name without the ActivityRate_ prefix, and the
                ' second argument is the English caption passed with it.
                sOut = GalsaniaLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
            End If
            Return sOut
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the discount field is shown, in three tiers: the user visibility setting,
    ''' then the view mode, then the value itself.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Visible As Boolean
        Get
            ' Hide and Show from the user setting are final; any other result falls through to the
            ' built-in rule below.
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_DiscountIfPupilInCentreTuition))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' Modes where the user enters or filters data always show the field, so it
                    ' stays available even when the stored value is zero.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.Add_Popup, TortenixCoreEnums.ViewModeEnum.Add_New
                            Return True
                        ' Both search modes are treated the same as edit and add, so an empty
                        ' value never hides the field while a search is built.
                        Case TortenixCoreEnums.ViewModeEnum.Search_Popup, TortenixCoreEnums.ViewModeEnum.Search_New
                            Return True
                        Case Else
                            ' Outside edit, add and search modes, a discount of exactly zero hides
                            ' the field. Any nonzero value, negative ones included, shows it.
                            If Me.ActivityRate_DiscountIfPupilInCentreTuition = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
            End Select
        End Get
    End Property

#End Region ' ActivityRate_DiscountIfPupilInCentreTuition...

#Region "ActivityRate_DiscountIfPupilInDirectSchoolTuition..."

    ''' <summary>
    ''' Direct school tuition discount on the linked activity rate, read the same way as the centre
    ''' tuition discount, with the same design sample of 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")> Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition As Single
        Get
            If IsDesignMode Then
                Return 1
            Else
                ' The null-conditional read leaves the activity rate unread when no record is
                ' linked.
                Return Me.ActivityRate_ActivityRateLK?.DiscountIfPupilInDirectSchoolTuition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for the direct school discount, with the user hook taking precedence over the
    ''' P2 default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Formatted As String
        Get
            Dim sOut = ""
            If Not UserGetFormattedValue(NameOf(ActivityRate_DiscountIfPupilInDirectSchoolTuition), sOut) Then
                ' Same P2 rule as the centre tuition discount: a stored fraction of 0.05 displays
                ' as 5.00 %.
                sOut = $"{ActivityRate_DiscountIfPupilInDirectSchoolTuition:P2}"
            End If
            Return sOut
        End Get
    End Property

    ''' <summary>
    ''' Label for the direct school discount; the language key drops the ActivityRate_ prefix, as
    ''' for the other discounts.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim sOut = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_DiscountIfPupilInDirectSchoolTuition), sOut) Then
                sOut = GalsaniaLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
            End If
            Return sOut
        End Get
    End Property

    ''' <summary>
    ''' Same three-tier visibility as the centre tuition discount, keyed by this property's own name
    ''' in the user setting.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_DiscountIfPupilInDirectSchoolTuition))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.Add_Popup, TortenixCoreEnums.ViewModeEnum.Add_New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search_Popup, TortenixCoreEnums.ViewModeEnum.Search_New
                            Return True
                        Case Else
                            ' An exact zero hides the field in the remaining modes. The comparison
                            ' is on the Single as read, with no tolerance.
                            If Me.ActivityRate_DiscountIfPupilInDirectSchoolTuition = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
            End Select
        End Get
    End Property

#End Region ' ActivityRate_DiscountIfPupilInDirectSchoolTuition...

#Region "ActivityRate_DiscountIfPupilInIndirectSchoolTuition..."

    ''' <summary>
    ''' Indirect school tuition discount on the linked activity rate, with a design sample of 1 and
    ''' the same null-conditional read.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")> Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition As Single
        Get
            If IsDesignMode Then
                Return 1
            Else
                Return Me.ActivityRate_ActivityRateLK?.DiscountIfPupilInIndirectSchoolTuition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for the indirect school discount, a user format first and the P2 percentage
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Formatted As String
        Get
            Dim sOut = ""
            If Not UserGetFormattedValue(NameOf(ActivityRate_DiscountIfPupilInIndirectSchoolTuition), sOut) Then
                ' Same P2 rule: the stored value is a fraction, so 0.1 displays as 10.00 %.
                sOut = $"{ActivityRate_DiscountIfPupilInIndirectSchoolTuition:P2}"
            End If
            Return sOut
        End Get
    End Property

    ''' <summary>
    ''' Label for the indirect school discount, a user label first and the language string
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim sOut = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_DiscountIfPupilInIndirectSchoolTuition), sOut) Then
                sOut = GalsaniaLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
            End If
            Return sOut
        End Get
    End Property

    ''' <summary>
    ''' Same visibility tiers as the other discounts; only the key and the value tested differ.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_DiscountIfPupilInIndirectSchoolTuition))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.Add_Popup, TortenixCoreEnums.ViewModeEnum.Add_New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search_Popup, TortenixCoreEnums.ViewModeEnum.Search_New
                            Return True
                        Case Else
                            ' Outside entry and search modes the value alone decides: 0.1 shows
                            ' the field, while exactly 0 hides it, with no tolerance on the
                            ' Single.
                            If Me.ActivityRate_DiscountIfPupilInIndirectSchoolTuition = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
            End Select
        End Get
    End Property

#End Region ' ActivityRate_DiscountIfPupilInIndirectSchoolTuition...

#Region "ActivityRate_DiscountIfPupilInGroup..."

    ''' <summary>
    ''' Group discount on the linked activity rate, following the same value, format, label and
    ''' visibility pattern as the three tuition discounts.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")> Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup As Single
        Get
            If IsDesignMode Then
                Return 1
            Else
                Return Me.ActivityRate_ActivityRateLK?.DiscountIfPupilInGroup
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for the group discount, a user format first and P2 otherwise.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Formatted As String
        Get
            Dim sOut = ""
            If Not UserGetFormattedValue(NameOf(ActivityRate_DiscountIfPupilInGroup), sOut) Then
                ' Same P2 rule: the stored value is a fraction, so 0.2 displays as 20.00 %.
                sOut = $"{ActivityRate_DiscountIfPupilInGroup:P2}"
            End If
            Return sOut
        End Get
    End Property

    ''' <summary>
    ''' Label for the group discount, with key DiscountIfPupilInGroup and its English caption.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Label As String
        Get
            Dim sOut = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_DiscountIfPupilInGroup), sOut) Then
                sOut = GalsaniaLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
            End If
            Return sOut
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the group discount, user setting first, then view mode, then a nonzero value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_DiscountIfPupilInGroup))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.Add_Popup, TortenixCoreEnums.ViewModeEnum.Add_New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search_Popup, TortenixCoreEnums.ViewModeEnum.Search_New
                            Return True
                        Case Else
                            ' In a mode outside edit, add and search, a stored 0.2 keeps the field
                            ' visible and an exact 0 hides it.
                            If Me.ActivityRate_DiscountIfPupilInGroup = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
            End Select
        End Get
    End Property

#End Region ' ActivityRate_DiscountIfPupilInGroup...

#Region "ActivityRate_BillingMethod..."

    ''' <summary>
    ''' MaxLength 1 matches the single-letter D and S codes.
    ''' </summary>
    <VSEditor("tblActivityRate", "BillingMethod", MaxLength:=1)> Public ReadOnly Property ActivityRate_BillingMethod As String
        Get
            If IsDesignMode Then
                ' The design sample "D" is one of the two codes the formatted property maps to a
                ' caption.
                Return "D"
            Else
                ' Nothing when no activity rate is linked. Both the formatted property and the
                ' visibility rule treat that as empty.
                Return Me.ActivityRate_ActivityRateLK?.BillingMethod
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the one-letter billing code to a caption, so the design sample "D" displays as Diary.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Formatted As String
        Get
            Dim sOut = ""
            ' A user format takes precedence over the D/S mapping below.
            If Not UserGetFormattedValue(NameOf(ActivityRate_BillingMethod), sOut) Then
                ' A Nothing billing method, which includes a missing activity rate, formats as an
                ' empty string.
                If Me.ActivityRate_BillingMethod Is Nothing Then
                    sOut = ""
                Else
                    ' Only D and S get a caption. Any other code formats as an empty string, and
                    ' the captions are not passed through GalsaniaLanguage.
                    Select Case Me.ActivityRate_BillingMethod
                        Case "D"
                            sOut = "Diary"
                        Case "S"
                            sOut = "Schedule"
                        ' An unknown code gives empty text while the visibility rule below still
                        ' shows the field, since that rule tests the raw code and not the caption:
                        ' a stored "X" displays as a visible empty field.
                        Case Else
                            sOut = ""
                    End Select
                End If
            End If
            Return sOut
        End Get
    End Property

    ''' <summary>
    ''' Label for the billing method, keyed by BillingMethod without the ActivityRate_ prefix.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Label As String
        Get
            Dim sOut = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_BillingMethod), sOut) Then
                sOut = GalsaniaLanguage.GetLanguageString("BillingMethod", "Billing Method")
            End If
            Return sOut
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the billing method, using the same tiers as the discounts but testing for an
    ''' empty code instead of a zero value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_BillingMethod))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' Entry and search modes show the field even with no activity rate linked,
                    ' since only the remaining modes look at the value.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.Add_Popup, TortenixCoreEnums.ViewModeEnum.Add_New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search_Popup, TortenixCoreEnums.ViewModeEnum.Search_New
                            Return True
                        Case Else
                            ' As with free periods, the "=" test is also True for Nothing, so an
                            ' unlinked activity rate hides the billing method outside edit, add
                            ' and search modes.
                            If Me.ActivityRate_BillingMethod = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
            End Select
        End Get
    End Property

#Region "ActivityRate_BillingMethod_Diary..."

    ''' <summary>
    ''' Visibility of the Diary choice of billing method, independent of the billing method field's
    ''' own visibility, of ViewMode and of the stored code.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Diary_Visible As Boolean
        Get
            ' This literal key has to match the visibility setting for the Diary option. The
            ' compiler does not check it.
            Select Case UserCodeCheckVisibility("ActivityRate_BillingMethod_Diary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' With no user setting, the Diary option is shown in every view mode.
                    Return True
            End Select
        End Get
    End Property

#End Region ' ActivityRate_BillingMethod_Diary...

#Region "ActivityRate_BillingMethod_Schedule..."

    ''' <summary>
    ''' Visibility of the Schedule choice, driven only by the user setting under its literal key,
    ''' which has to match that setting by hand as NameOf cannot produce it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Schedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_BillingMethod_Schedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' With no Hide or Show from the user setting, the Schedule choice is shown,
                    ' whatever the view mode or stored code.
                    Return True
            End Select
        End Get
    End Property

#End Region ' ActivityRate_BillingMethod_Schedule...

#End Region ' ActivityRate_BillingMethod...

#Region "ActivityRate_Archive..."



#End Region ' ActivityRate_Archive...

#End Region ' ActivityRate_ActivityRateLK...
#Region "AuditionApplicant_AuditionApplicantLK..."



#Region "AuditionApplicant_Audition..."



#End Region ' AuditionApplicant_Audition...

#Region "AuditionApplicant_PupilID..."



#End Region ' AuditionApplicant_PupilID...

#Region "AuditionApplicant_Debtor..."



#End Region ' AuditionApplicant_Debtor...

#Region "AuditionApplicant_Booker..."



#End Region ' AuditionApplicant_Booker...

#Region "AuditionApplicant_InvoiceTransID..."



#End Region ' AuditionApplicant_InvoiceTransID...

#Region "AuditionApplicant_Status..."

#End Region ' AuditionApplicant_Status...

#End Region ' AuditionApplicant_AuditionApplicantLK...
#End Region ' LK Related records...
End Class
End Namespace
