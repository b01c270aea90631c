' Supplies read-only display values for a group's linked activity rate, activity section and
' centre, each read through a lookup view model property (ActivityRate_ActivityRateLK,
' ActivitySection_ActivitySectionLK or CentreID_CentreLK) that this file does not define. Most
' fields share one pattern: a value getter returns a fixed placeholder in design mode, and
' otherwise returns the lookup's field, or a type default when the lookup is Nothing. A _Label
' getter lets UserGetLabelDsc override a localized caption, and an optional _Formatted getter lets
' UserGetFormattedValue override the default text. A _Visible getter lets UserCodeCheckVisibility
' force Show or Hide before falling back on ViewMode and, for some fields, on whether the value is
' empty or zero. The display getters call the value getters, which read the lookup property again
' on every call, so nothing here is cached.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports System.ComponentModel
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Classes

Partial Public Class GroupViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel


#Region "tblActivityRate"

    ''' <summary>
    ''' Band 2 duration from the linked activity rate. The VSEditor arguments record the source
    ''' table and column for this read-only property.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration() As System.Single
        Get
            Dim value As System.Single

            ' In design mode the lookup is never touched and a fixed 1 is returned, so a designer
            ' preview shows a non-zero number.
            If Bootstrapper.IsDesignMode Then
                value = 1
            Else
                ' The lookup is read once into a local, so the Nothing test and the field read use
                ' the same object within this call.
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing Then
                    ' With no linked rate the duration reads 0, and the _Visible getter below
                    ' treats that the same as a stored 0.
                    value = 0
                Else
                    value = rate.ContactTimeBand2Duration
                End If
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' The default text is the Single in the current culture's general format. For example, 2.5
    ''' gives "2.5" where the decimal separator is a point and "2,5" where it is a comma. A missing
    ''' rate gives "0".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Formatted As String
        Get
            ' mResult starts empty and is handed to the override hook. When the hook returns True,
            ' whatever mResult then holds is returned and the default formatting is skipped.
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetFormattedValue("ActivityRate_ContactTimeBand2Duration", mResult) Then
                '* actual default code
                mResult = String.Format("{0}", ActivityRate_ContactTimeBand2Duration)
            End If

            Return mResult
        End Get
    End Property

    ''' <summary>
    ''' The override key is the prefixed property name, but the language lookup uses the bare column
    ''' name "ContactTimeBand2Duration", with "Band 2 Duration" as the fallback text.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Label As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetLabelDsc("ActivityRate_ContactTimeBand2Duration", mResult) Then
                '* actual default code
                mResult = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
            End If

            Return mResult
        End Get
    End Property

    ''' <summary>
    ''' Decides visibility in a fixed order: the user-code result is checked first, so Show or Hide
    ''' wins over view mode and value, and only Notspecified falls through to the view-mode rules.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ContactTimeBand2Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EnuViewMode.viewset
                            ' Comparing a Single with Nothing converts Nothing to 0, so in viewset
                            ' mode a duration of exactly 0 hides the field, including the 0
                            ' returned when no rate is linked. A value of 0.5 keeps it visible.
                            If Me.ActivityRate_ContactTimeBand2Duration = Nothing Then Return False

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Any CheckVisibilityEnum value other than the three handled above hides the
                    ' field.
                    Return False
            End Select

            Return True
        End Get
    End Property
    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblActivityRate", "OfferInstallments")>
    Public ReadOnly Property ActivityRate_OfferInstallments() As System.Boolean
        Get
            ' Flag from the linked rate saying whether installments are offered. It is a Boolean,
            ' so it has no _Formatted getter, only a label and a visibility rule.
            Dim value As Boolean

            If Bootstrapper.IsDesignMode Then
                value = False
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing Then
                    ' Without a linked rate the flag reads False, which cannot be told apart from
                    ' a rate whose flag is stored as False.
                    value = False
                Else
                    value = rate.OfferInstallments
                End If
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the override hook if it supplies one, otherwise from the language
    ''' string keyed "OfferInstallments".
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferInstallments_Label As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetLabelDsc("ActivityRate_OfferInstallments", mResult) Then
                '* actual default code
                mResult = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If

            Return mResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferInstallments_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There is no viewset test here, unlike the numeric and text fields. When the
                    ' hook gives Notspecified, a False flag still shows in every view mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_FreePeriods() As System.String
        Get
            ' Single-character code for free periods, matching MaxLength 1 in the attribute. The
            ' _Formatted getter below turns the code into display text.
            Dim value As System.String

            If Bootstrapper.IsDesignMode Then
                ' The design-mode code "A" shows as "Academic Year" through the _Formatted getter.
                value = "A"
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing Then
                    ' No linked rate yields Nothing rather than "". The _Formatted getter handles
                    ' that before its Select, and the _Visible getter treats it as empty.
                    value = Nothing
                Else
                    value = rate.FreePeriods
                End If
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' Maps the stored code to a display word, unless the override hook supplies its own text
    ''' first.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Formatted As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetFormattedValue("ActivityRate_FreePeriods", mResult) Then
                '* actual default code
                If Me.ActivityRate_FreePeriods Is Nothing Then
                    ' A Nothing code returns empty text at once.
                    mResult = ""
                    Return mResult
                End If

                ' The four known codes map to fixed English words that do not pass through
                ' XperiosLanguage, unlike the labels. Any other code, including "", gives empty
                ' text. For example, "T" gives "Term" and "X" gives "".
                Select Case Me.ActivityRate_FreePeriods
                    Case "A"
                        mResult = "Academic Year"
                    Case "N"
                        mResult = "None"
                    Case "T"
                        mResult = "Term"
                    Case "Y"
                        mResult = "Year"
                    Case Else
                        mResult = ""
                End Select
            End If

            Return mResult
        End Get
    End Property

    ''' <summary>
    ''' The caption uses language key "FreePeriods" with "Free Periods" as the fallback, unless
    ''' UserGetLabelDsc supplies one.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Label As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetLabelDsc("ActivityRate_FreePeriods", mResult) Then
                '* actual default code
                mResult = XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
            End If

            Return mResult
        End Get
    End Property

    ''' <summary>
    ''' The same Show/Hide/Notspecified order as the other fields, with an emptiness test on the
    ''' code in viewset mode.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_FreePeriods")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EnuViewMode.viewset
                            ' VB string equality treats Nothing as equal to "", so in viewset mode
                            ' both a missing rate and an empty code hide the field.
                            If Me.ActivityRate_FreePeriods = "" Then Return False

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Academic Year choice among the FreePeriods options. There is no ViewMode
    ''' or value test, so only a Hide from the hook (or an unhandled enum value) hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_AcademicYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_FreePeriods_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the None choice, under the same rule: shown unless the hook says Hide or
    ''' returns an unhandled value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_None_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_FreePeriods_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Term choice, decided only by the hook keyed
    ''' "ActivityRate_FreePeriods_Term".
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Term_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_FreePeriods_Term")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Year choice, decided only by the hook keyed
    ''' "ActivityRate_FreePeriods_Year".
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Year_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_FreePeriods_Year")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Flag from the linked rate for offering a term-break start. It reads False both in design
    ''' mode and when no rate is linked.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart() As System.Boolean
        Get
            Dim value As System.Boolean

            If Bootstrapper.IsDesignMode Then
                value = False
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing Then
                    value = False
                Else
                    value = rate.OfferTermBreakStart
                End If
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "OfferTermBreakStart" when the hook returns False.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Label As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetLabelDsc("ActivityRate_OfferTermBreakStart", mResult) Then
                '* actual default code
                mResult = XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
            End If

            Return mResult
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless the hook says Hide, so a False flag is still displayed.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_OfferTermBreakStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblActivityRate", "OfferDelivery")>
    Public ReadOnly Property ActivityRate_OfferDelivery() As System.Boolean
        Get
            ' Delivery flag from the linked rate. Like the other Booleans, a missing rate and a
            ' stored False both give False.
            Dim value As System.Boolean

            If Bootstrapper.IsDesignMode Then
                value = False
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing Then
                    value = False
                Else
                    value = rate.OfferDelivery
                End If
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "OfferDelivery" with "Offer Delivery" as the default
    ''' text.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferDelivery_Label As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetLabelDsc("ActivityRate_OfferDelivery", mResult) Then
                '* actual default code
                mResult = XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
            End If

            Return mResult
        End Get
    End Property

    ''' <summary>
    ''' No value test here either: only the hook can hide this flag.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferDelivery_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_OfferDelivery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property
    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblActivityRate", "RequestDeposit")>
    Public ReadOnly Property ActivityRate_RequestDeposit() As System.Boolean
        Get
            ' Deposit-request flag from the linked rate, with False for design mode and for a
            ' missing rate.
            Dim value As System.Boolean

            If Bootstrapper.IsDesignMode Then
                value = False
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing Then
                    value = False
                Else
                    value = rate.RequestDeposit
                End If
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "RequestDeposit" when no override is supplied.
    ''' </summary>
    Public ReadOnly Property ActivityRate_RequestDeposit_Label As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetLabelDsc("ActivityRate_RequestDeposit", mResult) Then
                '* actual default code
                mResult = XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
            End If

            Return mResult
        End Get
    End Property

    ''' <summary>
    ''' Shown whenever the hook returns Notspecified, whatever the view mode.
    ''' </summary>
    Public ReadOnly Property ActivityRate_RequestDeposit_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_RequestDeposit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition() As System.Single
        Get
            ' Discount for a pupil in centre tuition. The _Formatted getter shows it as a
            ' percentage, so the stored value is treated as a fraction.
            Dim value As System.Single

            If Bootstrapper.IsDesignMode Then
                ' The design-mode value 1 shows as 100.00 with the culture's percent sign in the
                ' _Formatted getter.
                value = 1
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing Then
                    value = 0
                Else
                    value = rate.DiscountIfPupilInCentreTuition
                End If
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' The "P2" format multiplies by 100 and keeps two decimals with the culture's percent sign.
    ''' For example, 0.125 gives 12.50 and 0.1 gives 10.00, while a missing rate gives 0.00.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Formatted As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetFormattedValue("ActivityRate_DiscountIfPupilInCentreTuition", mResult) Then
                '* actual default code
                mResult = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInCentreTuition)
            End If

            Return mResult
        End Get
    End Property

    ''' <summary>
    ''' The caption uses language key "DiscountIfPupilInCentreTuition" unless the override hook
    ''' supplies one.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Label As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetLabelDsc("ActivityRate_DiscountIfPupilInCentreTuition", mResult) Then
                '* actual default code
                mResult = XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
            End If

            Return mResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInCentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EnuViewMode.viewset
                            ' Nothing converts to 0 for a Single, so in viewset mode a zero
                            ' discount, or a missing rate, hides the field, while 0.05 keeps it.
                            If Me.ActivityRate_DiscountIfPupilInCentreTuition = Nothing Then Return False

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition() As System.Single
        Get
            ' Discount for a pupil in direct school tuition, using the same lookup and the same
            ' defaults as the centre-tuition discount.
            Dim value As System.Single

            If Bootstrapper.IsDesignMode Then
                value = 1
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing Then
                    value = 0
                Else
                    value = rate.DiscountIfPupilInDirectSchoolTuition
                End If
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' The default is "P2" percentage text. For example, a stored 0.2 gives 20.00 with the
    ''' culture's percent sign.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Formatted As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetFormattedValue("ActivityRate_DiscountIfPupilInDirectSchoolTuition", mResult) Then
                '* actual default code
                mResult = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInDirectSchoolTuition)
            End If

            Return mResult
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "DiscountIfPupilInDirectSchoolTuition".
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetLabelDsc("ActivityRate_DiscountIfPupilInDirectSchoolTuition", mResult) Then
                '* actual default code
                mResult = XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
            End If

            Return mResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInDirectSchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EnuViewMode.viewset
                            ' In viewset mode a discount equal to 0 hides the field. Any non-zero
                            ' value, including a negative one, keeps it visible.
                            If Me.ActivityRate_DiscountIfPupilInDirectSchoolTuition = Nothing Then Return False

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition() As System.Single
        Get
            ' Discount for a pupil in indirect school tuition. It is 1 in design mode and 0 when
            ' no rate is linked.
            Dim value As System.Single

            If Bootstrapper.IsDesignMode Then
                value = 1
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing Then
                    value = 0
                Else
                    value = rate.DiscountIfPupilInIndirectSchoolTuition
                End If
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' Percentage text with two decimals. For example, 0.075 gives 7.50 with the culture's percent
    ''' sign.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Formatted As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetFormattedValue("ActivityRate_DiscountIfPupilInIndirectSchoolTuition", mResult) Then
                '* actual default code
                mResult = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInIndirectSchoolTuition)
            End If

            Return mResult
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "DiscountIfPupilInIndirectSchoolTuition".
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetLabelDsc("ActivityRate_DiscountIfPupilInIndirectSchoolTuition", mResult) Then
                '* actual default code
                mResult = XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
            End If

            Return mResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInIndirectSchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EnuViewMode.viewset
                            ' Hidden in viewset mode only when the discount equals 0.
                            If Me.ActivityRate_DiscountIfPupilInIndirectSchoolTuition = Nothing Then Return False

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup() As System.Single
        Get
            ' Group-membership discount from the linked rate, following the same pattern as the
            ' other three discount fields.
            Dim value As System.Single

            If Bootstrapper.IsDesignMode Then
                value = 1
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing Then
                    value = 0
                Else
                    value = rate.DiscountIfPupilInGroup
                End If
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' Percentage text with two decimals. For example, a stored 0.333 gives 33.30 with the
    ''' culture's percent sign.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Formatted As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetFormattedValue("ActivityRate_DiscountIfPupilInGroup", mResult) Then
                '* actual default code
                mResult = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInGroup)
            End If

            Return mResult
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "DiscountIfPupilInGroup".
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Label As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetLabelDsc("ActivityRate_DiscountIfPupilInGroup", mResult) Then
                '* actual default code
                mResult = XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
            End If

            Return mResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EnuViewMode.viewset
                            ' A zero group discount, or a missing rate, hides the field in viewset
                            ' mode.
                            If Me.ActivityRate_DiscountIfPupilInGroup = Nothing Then Return False

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblActivityRate", "BillingMethod", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_BillingMethod() As System.String
        Get
            ' Single-character billing code, matching MaxLength 1 in the attribute. The _Formatted
            ' getter turns it into display text.
            Dim value As System.String

            If Bootstrapper.IsDesignMode Then
                ' The design-mode code "D" shows as "Diary" in the _Formatted getter.
                value = "D"
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing Then
                    ' Nothing when no rate is linked. Both the _Formatted and _Visible getters
                    ' treat that as empty.
                    value = Nothing
                Else
                    value = rate.BillingMethod
                End If
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' Maps the billing code to a display word, unless the override hook supplies its own text.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Formatted As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetFormattedValue("ActivityRate_BillingMethod", mResult) Then
                '* actual default code
                If Me.ActivityRate_BillingMethod Is Nothing Then
                    ' A Nothing code returns empty text before the Select.
                    mResult = ""
                    Return mResult
                End If

                ' Only "D" and "S" are known. Each maps to a fixed English word outside
                ' XperiosLanguage, and any other code, including "", gives empty text.
                Select Case Me.ActivityRate_BillingMethod
                    Case "D"
                        mResult = "Diary"
                    Case "S"
                        mResult = "Schedule"
                    Case Else
                        mResult = ""
                End Select
            End If

            Return mResult
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "BillingMethod" with "Billing Method" as the default
    ''' text.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Label As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetLabelDsc("ActivityRate_BillingMethod", mResult) Then
                '* actual default code
                mResult = XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
            End If

            Return mResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_BillingMethod_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_BillingMethod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EnuViewMode.viewset
                            ' Because VB string equality treats Nothing as "", a missing rate
                            ' hides the field in viewset mode just as an empty code does.
                            If Me.ActivityRate_BillingMethod = "" Then Return False

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Diary option, decided only by the hook keyed
    ''' "ActivityRate_BillingMethod_Diary".
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Diary_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_BillingMethod_Diary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Schedule option: shown unless the hook says Hide or returns an unhandled
    ''' value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Schedule_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_BillingMethod_Schedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property
    ''' <summary>
    ''' Caption for the rate's archive field, with no value getter in this file. It uses the bare
    ''' key "Archive", so it shares its fallback translation with ActivitySection_Archive_Label.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Label As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetLabelDsc("ActivityRate_Archive", mResult) Then
                '* actual default code
                mResult = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return mResult
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless the hook keyed "ActivityRate_Archive" says Hide.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

#End Region

#Region "tblActivitySection"

    ''' <summary>
    ''' Activity section description, read from the section lookup rather than the rate lookup. The
    ''' attribute records MaxLength 200.
    ''' </summary>
    <VSEditor("tblActivitySection", "ActivitySectionDsc", MaxLength:=200)>
    Public ReadOnly Property ActivitySection_ActivitySectionDsc As String
        Get
            Dim value As String

            ' Design mode returns a bracketed placeholder string, so the field is non-empty in a
            ' designer preview.
            If Bootstrapper.IsDesignMode Then
                value = "(ActivitySectionDsc Value)"
            Else
                Dim section As LKActivitySectionViewModel = ActivitySection_ActivitySectionLK
                If section Is Nothing Then
                    ' Nothing when no section is linked. The _Visible getter treats that as empty.
                    value = Nothing
                Else
                    value = section.ActivitySectionDsc
                End If
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "ActivitySectionDsc" with "Activity Section" as the
    ''' default text.
    ''' </summary>
    Public ReadOnly Property ActivitySection_ActivitySectionDsc_Label As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetLabelDsc("ActivitySection_ActivitySectionDsc", mResult) Then
                '* actual default code
                mResult = XperiosLanguage.GetLanguageString("ActivitySectionDsc", "Activity Section")
            End If

            Return mResult
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ActivitySectionDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivitySection_ActivitySectionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EnuViewMode.viewset
                            ' In viewset mode an empty or missing description hides the field,
                            ' since VB string equality treats Nothing as "".
                            If Me.ActivitySection_ActivitySectionDsc = "" Then Return False

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Section narrative text, with MaxLength 2000 in the attribute. It is read from the same
    ''' section lookup as the description.
    ''' </summary>
    <VSEditor("tblActivitySection", "ActivitySectionNarrative", MaxLength:=2000)>
    Public ReadOnly Property ActivitySection_ActivitySectionNarrative As String
        Get
            Dim value As String

            If Bootstrapper.IsDesignMode Then
                value = "(ActivitySectionNarrative Value)"
            Else
                Dim section As LKActivitySectionViewModel = ActivitySection_ActivitySectionLK
                If section Is Nothing Then
                    value = Nothing
                Else
                    value = section.ActivitySectionNarrative
                End If
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "ActivitySectionNarrative".
    ''' </summary>
    Public ReadOnly Property ActivitySection_ActivitySectionNarrative_Label As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetLabelDsc("ActivitySection_ActivitySectionNarrative", mResult) Then
                '* actual default code
                mResult = XperiosLanguage.GetLanguageString("ActivitySectionNarrative", "Activity Section Narrative")
            End If

            Return mResult
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ActivitySectionNarrative_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivitySection_ActivitySectionNarrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EnuViewMode.viewset
                            ' An empty or Nothing narrative hides the field in viewset mode only.
                            ' Other view modes show it even when empty.
                            If Me.ActivitySection_ActivitySectionNarrative = "" Then Return False

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    '-----------------------------------------------------------------------------------------------------

    Public ReadOnly Property ActivitySection_Archive_Label As String
        Get
            ' Archive caption for the section. It shares the "Archive" language key with
            ' ActivityRate_Archive_Label but has its own override key.
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetLabelDsc("ActivitySection_Archive", mResult) Then
                '* actual default code
                mResult = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return mResult
        End Get
    End Property

    ''' <summary>
    ''' Shown unless the hook keyed "ActivitySection_Archive" says Hide.
    ''' </summary>
    Public ReadOnly Property ActivitySection_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivitySection_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property


#End Region

#Region "tblContact"

    ''' <summary>
    ''' Contact name read from the centre lookup CentreID_CentreLK. The attribute records MaxLength
    ''' 100.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property CentreID_ContactName() As System.String
        Get
            Dim value As System.String

            If Bootstrapper.IsDesignMode Then
                value = "(ContactName Value)"
            Else
                Dim centre As LKCentreViewModel = CentreID_CentreLK
                If centre Is Nothing Then
                    ' Nothing when no centre is linked. The _Visible getter treats that the same
                    ' as an empty name.
                    value = Nothing
                Else
                    value = centre.ContactName
                End If
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "ContactName" with "Contact Name" as the default
    ''' text.
    ''' </summary>
    Public ReadOnly Property CentreID_ContactName_Label As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetLabelDsc("CentreID_ContactName", mResult) Then
                '* actual default code
                mResult = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If

            Return mResult
        End Get
    End Property

    Public ReadOnly Property CentreID_ContactName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CentreID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EnuViewMode.viewset
                            ' In viewset mode an empty or missing contact name hides the field.
                            If Me.CentreID_ContactName = "" Then Return False

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblCentre", "Area")>
    Public ReadOnly Property CentreID_Area() As System.Nullable(Of System.Guid)
        Get
            ' A nullable Guid reference to the centre's area. It is Nothing when no centre is
            ' linked, otherwise it is the lookup's Area value. Only a label accompanies it here,
            ' with no _Formatted or _Visible getter.
            Dim value As System.Nullable(Of System.Guid)

            If Bootstrapper.IsDesignMode Then
                ' Design mode parses a fixed Guid literal instead of reading the centre lookup.
                value = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim centre As LKCentreViewModel = CentreID_CentreLK
                If centre Is Nothing Then
                    value = Nothing
                Else
                    value = centre.Area
                End If
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to language key "Area" unless UserGetLabelDsc supplies one for
    ''' "CentreID_Area".
    ''' </summary>
    Public ReadOnly Property CentreID_Area_Label As String
        Get
            Dim mResult As String = ""

            'Check default format Overide                
            If Not UserGetLabelDsc("CentreID_Area", mResult) Then
                '* actual default code
                mResult = XperiosLanguage.GetLanguageString("Area", "Area")
            End If

            Return mResult
        End Get
    End Property

#End Region

End Class
