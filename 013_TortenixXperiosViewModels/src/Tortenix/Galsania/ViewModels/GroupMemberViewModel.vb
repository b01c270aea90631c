Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Core.MediaRenderEngine.MediaContext
Imports Tortenix.Galsania.DataProxy
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.ViewModels.PupilActivityViewModel
Imports SkiaSharp

Namespace Global.Tortenix.Galsania.ViewModels
Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "LK Related records..."
#Region "ActivityRate_ActivityRateLK..."

#Region "ActivityRate_OfferInstallments..."

    Public ReadOnly Property ActivityRate_OfferInstallments_Visible As Boolean
        Get
            ' A user Hide or Show setting overrides everything. With no setting, every view mode
            ' shows this field, whatever its value.
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_OfferInstallments))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

#End Region ' ActivityRate_OfferInstallments...

#Region "ActivityRate_FreePeriods..."

    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes that the formatted property maps.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)> Public ReadOnly Property ActivityRate_FreePeriods As String
        Get
            ' Design mode returns a fixed sample code, so the designer renders a value. "A" maps
            ' to a caption in the formatted property.
            If IsDesignMode Then
                Return "A"
            Else
                ' The null-conditional read yields Nothing when no activity rate is linked. The
                ' formatted and visible properties treat that the same as an empty code.
                Return Me.ActivityRate_ActivityRateLK?.FreePeriods
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_Formatted As String
        Get
            Dim sOut = ""
            ' The user hook gets the first say. When it returns True, whatever it left in sOut is
            ' returned and the built-in code mapping is skipped.
            If Not UserGetFormattedValue(NameOf(ActivityRate_FreePeriods), sOut) Then
                ' A Nothing code, which includes the case where no activity rate is linked,
                ' formats as an empty string.
                If Me.ActivityRate_FreePeriods Is Nothing Then
                    sOut = ""
                Else
                    ' Only the four codes A, N, T and Y get a caption. Any other code shows as an
                    ' empty string, not as the raw letter. These captions are fixed English text,
                    ' unlike the label, which goes through GalsaniaLanguage.
                    Select Case Me.ActivityRate_FreePeriods
                        Case "A"
                            sOut = "Academic Year"
                        Case "N"
                            sOut = "None"
                        Case "T"
                            sOut = "Term"
                        Case "Y"
                            sOut = "Year"
                        Case Else
                            sOut = ""
                    End Select
                End If
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_Label As String
        Get
            Dim sOut = ""
            ' A user-defined label wins. Otherwise the language string keyed "FreePeriods" is
            ' used, with the English text as its fallback. The user lookup key comes from NameOf,
            ' so renaming the property changes the key it sees.
            If Not UserGetLabelDsc(NameOf(ActivityRate_FreePeriods), sOut) Then
                sOut = GalsaniaLanguage.GetLanguageString("FreePeriods", "Free Periods")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_FreePeriods))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        ' Edit and add modes always show the field, even when it is empty.
                        Case TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.Add_Popup, TortenixCoreEnums.ViewModeEnum.Add_New
                            Return True
                        ' Search modes always show the field as well, so an empty value does not
                        ' hide it.
                        Case TortenixCoreEnums.ViewModeEnum.Search_Popup, TortenixCoreEnums.ViewModeEnum.Search_New
                            Return True
                        ' All remaining modes show the field only when it holds a code.
                        Case Else
                            ' VB string equality treats Nothing as equal to "", so a missing
                            ' activity rate, a Nothing code and an empty code all hide the field
                            ' here.
                            If Me.ActivityRate_FreePeriods = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
            End Select
        End Get
    End Property

#Region "ActivityRate_FreePeriods_AcademicYear..."

    Public ReadOnly Property ActivityRate_FreePeriods_AcademicYear_Visible As Boolean
        Get
            ' The key is a literal string because no property carries this name. Renaming the
            ' region or the option does not update it, and it has to match the key used in the
            ' visibility settings.
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' With no user setting, this option is shown in every view mode.
                    Return True
            End Select
        End Get
    End Property

#End Region ' ActivityRate_FreePeriods_AcademicYear...

#Region "ActivityRate_FreePeriods_None..."

    Public ReadOnly Property ActivityRate_FreePeriods_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property

#End Region ' ActivityRate_FreePeriods_None...

#Region "ActivityRate_FreePeriods_Term..."

    Public ReadOnly Property ActivityRate_FreePeriods_Term_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Term")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property

#End Region ' ActivityRate_FreePeriods_Term...

#Region "ActivityRate_FreePeriods_Year..."

    Public ReadOnly Property ActivityRate_FreePeriods_Year_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Year")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property

#End Region ' ActivityRate_FreePeriods_Year...

#End Region ' ActivityRate_FreePeriods...

#Region "ActivityRate_OfferTermBreakStart..."

    <VSEditor("tblActivityRate", "OfferTermBreakStart")> Public ReadOnly Property ActivityRate_OfferTermBreakStart As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                Return Me.ActivityRate_ActivityRateLK?.OfferTermBreakStart
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Label As String
        Get
            Dim sOut = ""
            ' A user label takes precedence over the language string. The user key follows the
            ' property name through NameOf.
            If Not UserGetLabelDsc(NameOf(ActivityRate_OfferTermBreakStart), sOut) Then
                sOut = GalsaniaLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_OfferTermBreakStart))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

#End Region ' ActivityRate_OfferTermBreakStart...

#Region "ActivityRate_OfferDelivery..."

    <VSEditor("tblActivityRate", "OfferDelivery")> Public ReadOnly Property ActivityRate_OfferDelivery As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                Return Me.ActivityRate_ActivityRateLK?.OfferDelivery
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferDelivery_Label As String
        Get
            Dim sOut = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_OfferDelivery), sOut) Then
                sOut = GalsaniaLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferDelivery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_OfferDelivery))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

#End Region ' ActivityRate_OfferDelivery...

#Region "ActivityRate_RequestDeposit..."

    <VSEditor("tblActivityRate", "RequestDeposit")> Public ReadOnly Property ActivityRate_RequestDeposit As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                Return Me.ActivityRate_ActivityRateLK?.RequestDeposit
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_RequestDeposit_Label As String
        Get
            Dim sOut = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_RequestDeposit), sOut) Then
                sOut = GalsaniaLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property ActivityRate_RequestDeposit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_RequestDeposit))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

#End Region ' ActivityRate_RequestDeposit...

#Region "ActivityRate_DiscountIfPupilInCentreTuition..."

    <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")> Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition As Single
        Get
            ' The design sample of 1 renders as 100.00 % through the P2 format, and it also makes
            ' the field visible in every mode.
            If IsDesignMode Then
                Return 1
            Else
                Return Me.ActivityRate_ActivityRateLK?.DiscountIfPupilInCentreTuition
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Formatted As String
        Get
            Dim sOut = ""
            If Not UserGetFormattedValue(NameOf(ActivityRate_DiscountIfPupilInCentreTuition), sOut) Then
                ' The P2 format multiplies by 100 and keeps two decimals, so a stored 0.125 shows
                ' as 12.50 % and the design-mode value 1 shows as 100.00 %. The exact symbol and
                ' spacing follow the current culture.
                sOut = $"{ActivityRate_DiscountIfPupilInCentreTuition:P2}"
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Label As String
        Get
            Dim sOut = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_DiscountIfPupilInCentreTuition), sOut) Then
                sOut = GalsaniaLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_DiscountIfPupilInCentreTuition))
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

    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")> Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition As Single
        Get
            If IsDesignMode Then
                Return 1
            Else
                Return Me.ActivityRate_ActivityRateLK?.DiscountIfPupilInDirectSchoolTuition
            End If
        End Get
    End Property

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

    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim sOut = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_DiscountIfPupilInDirectSchoolTuition), sOut) Then
                sOut = GalsaniaLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
            End If
            Return sOut
        End Get
    End Property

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

    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")> Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition As Single
        Get
            If IsDesignMode Then
                Return 1
            Else
                Return Me.ActivityRate_ActivityRateLK?.DiscountIfPupilInIndirectSchoolTuition
            End If
        End Get
    End Property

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

    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim sOut = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_DiscountIfPupilInIndirectSchoolTuition), sOut) Then
                sOut = GalsaniaLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
            End If
            Return sOut
        End Get
    End Property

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

    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")> Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup As Single
        Get
            If IsDesignMode Then
                Return 1
            Else
                Return Me.ActivityRate_ActivityRateLK?.DiscountIfPupilInGroup
            End If
        End Get
    End Property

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

    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Label As String
        Get
            Dim sOut = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_DiscountIfPupilInGroup), sOut) Then
                sOut = GalsaniaLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
            End If
            Return sOut
        End Get
    End Property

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

    Public ReadOnly Property ActivityRate_BillingMethod_Formatted As String
        Get
            Dim sOut = ""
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
                        Case Else
                            sOut = ""
                    End Select
                End If
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property ActivityRate_BillingMethod_Label As String
        Get
            Dim sOut = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_BillingMethod), sOut) Then
                sOut = GalsaniaLanguage.GetLanguageString("BillingMethod", "Billing Method")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property ActivityRate_BillingMethod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_BillingMethod))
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

    Public ReadOnly Property ActivityRate_BillingMethod_Schedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_BillingMethod_Schedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property

#End Region ' ActivityRate_BillingMethod_Schedule...

#End Region ' ActivityRate_BillingMethod...

#Region "ActivityRate_Archive..."

    Public ReadOnly Property ActivityRate_Archive_Label As String
        Get
            Dim sOut = ""
            ' The user label key is the property name taken through NameOf. The language key is
            ' the shorter "Archive".
            If Not UserGetLabelDsc(NameOf(ActivityRate_Archive), sOut) Then
                sOut = GalsaniaLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

#End Region ' ActivityRate_Archive...

#End Region ' ActivityRate_ActivityRateLK...
#Region "AuditionApplicant_AuditionApplicantLK..."

    ''' <summary>
    ''' Builds the audition applicant lookup view model at most once. The guards run in a fixed
    ''' order: designer, then loading readiness, then the cached instance. Nothing is created while
    ''' designing or before the view model is ready to load. The body contains no Await, so the
    ''' returned task has already completed when the call returns.
    ''' </summary>
    Public Async Function EnsureAuditionApplicant_AuditionApplicantLKLoadedAsync() As Task
        If Me.IsDesigning Then
            Exit Function
        End If

        If Not Me.ReadyForLoading Then
            Exit Function
        End If

        ' Once the wrapper exists it is never replaced here. A changed model lookup is not picked
        ' up by calling this again.
        If Me._lkAuditionApplicant_AuditionApplicant IsNot Nothing Then
            Exit Function
        End If

        ' When the model lookup is Nothing, the field stays Nothing. A later call therefore tries
        ' again instead of caching an empty result.
        If AuditionApplicant_AuditionApplicantModelLK IsNot Nothing Then
            ' The wrapper receives this view model together with the model lookup.
            Me._lkAuditionApplicant_AuditionApplicant = New LKAuditionApplicantViewModel(Me, AuditionApplicant_AuditionApplicantModelLK)
        End If
    End Function


#Region "AuditionApplicant_Audition..."
    ''' <summary>
    ''' Audition is a non-nullable Guid, while the other applicant keys here are nullable.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Audition")> Public ReadOnly Property AuditionApplicant_Audition As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Read from the applicant lookup property, not from the cached field built by the
                ' Ensure method.
                Return Me.AuditionApplicant_AuditionApplicantLK?.Audition
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Audition_Label As String
        Get
            Dim sOut = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_Audition), sOut) Then
                sOut = GalsaniaLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_Audition))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

#End Region ' AuditionApplicant_Audition...

#Region "AuditionApplicant_PupilID..."
    ''' <summary>
    ''' Declared nullable, unlike Audition, so an unset pupil or a missing applicant comes back as
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "PupilID")> Public ReadOnly Property AuditionApplicant_PupilID As Guid?
        Get
            ' The design value is not Nothing. The designer therefore treats the field as filled,
            ' and the visibility rule shows it in every mode.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.AuditionApplicant_AuditionApplicantLK?.PupilID
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_PupilID_Label As String
        Get
            Dim sOut = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_PupilID), sOut) Then
                sOut = GalsaniaLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_PupilID))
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
                            ' Outside edit, add and search modes, the field is hidden when the
                            ' applicant has no pupil. Because the property is nullable, that
                            ' includes the case where no applicant is linked.
                            If Not Me.AuditionApplicant_PupilID.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
            End Select
        End Get
    End Property

#End Region ' AuditionApplicant_PupilID...

#Region "AuditionApplicant_Debtor..."
    <VSEditor("tblAuditionApplicant", "Debtor")> Public ReadOnly Property AuditionApplicant_Debtor As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.AuditionApplicant_AuditionApplicantLK?.Debtor
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Debtor_Label As String
        Get
            Dim sOut = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_Debtor), sOut) Then
                sOut = GalsaniaLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_Debtor))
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
                            ' Hidden in the remaining modes when there is no debtor or no linked
                            ' applicant.
                            If Not Me.AuditionApplicant_Debtor.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
            End Select
        End Get
    End Property

#End Region ' AuditionApplicant_Debtor...

#Region "AuditionApplicant_Booker..."
    <VSEditor("tblAuditionApplicant", "Booker")> Public ReadOnly Property AuditionApplicant_Booker As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.AuditionApplicant_AuditionApplicantLK?.Booker
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Booker_Label As String
        Get
            Dim sOut = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_Booker), sOut) Then
                sOut = GalsaniaLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_Booker))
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
                            ' Hidden in the remaining modes when there is no booker or no linked
                            ' applicant.
                            If Not Me.AuditionApplicant_Booker.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
            End Select
        End Get
    End Property

#End Region ' AuditionApplicant_Booker...

#Region "AuditionApplicant_InvoiceTransID..."
    <VSEditor("tblAuditionApplicant", "InvoiceTransID")> Public ReadOnly Property AuditionApplicant_InvoiceTransID As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.AuditionApplicant_AuditionApplicantLK?.InvoiceTransID
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_InvoiceTransID_Label As String
        Get
            Dim sOut = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_InvoiceTransID), sOut) Then
                sOut = GalsaniaLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_InvoiceTransID))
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
                            ' Hidden in the remaining modes when there is no invoice transaction
                            ' or no linked applicant.
                            If Not Me.AuditionApplicant_InvoiceTransID.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
            End Select
        End Get
    End Property

#End Region ' AuditionApplicant_InvoiceTransID...

#Region "AuditionApplicant_Status..."
    ''' <summary>
    ''' Single-letter status code, returned as stored. It is Nothing when no applicant is linked.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Status", MaxLength:=1)> Public ReadOnly Property AuditionApplicant_Status As String
        Get
            If IsDesignMode Then
                Return "A"
            Else
                ' The raw code is passed through without mapping, so callers see the stored letter
                ' itself.
                Return Me.AuditionApplicant_AuditionApplicantLK?.Status
            End If
        End Get
    End Property

#End Region ' AuditionApplicant_Status...

#End Region ' AuditionApplicant_AuditionApplicantLK...
#End Region ' LK Related records...
End Class
End Namespace
