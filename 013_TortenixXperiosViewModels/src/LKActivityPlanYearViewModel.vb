' Exposes one activity plan year record to a bound view as read-only values, captions, display
' text and visibility flags. The record lives in the inherited LKBaseModel slot; it is filled
' either through the LKActivityPlanYearModel setter or by EnsureItemLoadedAsync, which fetches it
' once through ActivityPlanYearProxy. Every value getter returns a fixed sample value when
' Bootstrapper.IsDesignMode is set or no record is loaded, and otherwise reads the record. The
' _Label getters ask UserGetLabelDsc for a caption and fall back to XperiosLanguage, the
' _Formatted getters ask UserGetFormattedValue and fall back to built-in formats, and the _Visible
' getters turn UserCodeCheckVisibility's answer into a Boolean, sometimes by checking whether the
' value is empty or zero.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' View model for a single activity plan year row. Its only state is the model held by the base
''' class, so every property below is computed again on each read from that model and from the base
''' class's label, format and visibility hooks.
''' </summary>
Public Class LKActivityPlanYearViewModel
    Inherits LKBaseViewModel
    Implements ILKActivityPlanYearViewModel

#Region "IViewModel"
    ''' <summary>
    ''' Leaves the model unset, so until the model property is assigned or EnsureItemLoadedAsync
    ''' succeeds, every value getter returns its design-time sample value.
    ''' </summary>
    Public Sub New()

    End Sub

#End Region

#Region "DesignerCreateCode"
#End Region

#Region "UserCreatedCode"
#End Region

#Region "Model"
    ''' <summary>
    ''' Typed view of the base class's LKBaseModel slot; the interface member and the base storage
    ''' are the same field, so assigning either one replaces the record for every getter in this
    ''' class.
    ''' </summary>
    Public Property LKActivityPlanYearModel As LKActivityPlanYearModel Implements ILKActivityPlanYearViewModel.LKActivityPlanYearModel
        Get
            ' Reads the inherited storage and returns it as this record type; the value getters
            ' rely on this returning Nothing until a record has been assigned.
            Return LKBaseModel
        End Get
        Set
            ' Writes through to the base storage first, so that any handler reacting to the
            ' notification below already sees the new record.
            LKBaseModel = Value
            ' Only this property's name is raised; bindings to derived members such as ID,
            ' Status_Formatted or Term1Cost_Visible are not notified by this setter and only see
            ' the new record when they read again.
            RaisePropertyChanged(NameOf(LKActivityPlanYearModel))
        End Set
    End Property

    ''' <summary>
    ''' Identity of the record, read from the model; it takes part in the base class's contract
    ''' through Overrides.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The design-mode test comes first, so in the designer a fixed Guid is returned even
            ' when a record happens to be assigned.
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                Return LKActivityPlanYearModel.ID
            End If
        End Get
    End Property

#End Region

#Region "Variables"
#End Region

#Region "Properties"
    ''' <summary>
    ''' Caption for the record as a whole; the key is a literal string instead of NameOf because no
    ''' property of that name exists in this class.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Label As String
        Get
            Dim sCaption As String = ""
            ' UserGetLabelDsc receives the key and sCaption and is tested for success; only when
            ' it reports False does the translation lookup below run.
            If Not UserGetLabelDsc("ActivityPlanYear", sCaption) Then
                ' Fallback caption: the language table is asked for the same key, with the English
                ' text given as the default argument.
                sCaption = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the whole-record caption; unlike the value-based flags below it depends only
    ''' on the hook, never on any data.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Visible As Boolean
        Get
            ' Mapping used by every _Visible getter: Hide gives False, Show gives True,
            ' Notspecified gives True here, and any other enum value falls to Case Else and gives
            ' False.
            Select Case UserCodeCheckVisibility("ActivityPlanYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Catches enum values not listed above, so any value the enum may gain later hides
                ' the element by default.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reference to the parent activity plan, passed straight through from the model; it is
    ''' non-nullable, so the model always supplies some Guid.
    ''' </summary>
    Public ReadOnly Property ActivityPlan As Guid Implements ILKActivityPlanYearViewModel.ActivityPlan
        Get
            ' Same design-mode and no-model guard as ID; the fixed Guid returned here is what a
            ' designer preview binds to.
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                Return LKActivityPlanYearModel.ActivityPlan
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for ActivityPlan; NameOf keeps the lookup key in step with the property name if it
    ''' is renamed.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Label As String
        Get
            Dim sCaption As String = ""
            ' Because the key is NameOf(ActivityPlan), a user-defined caption must be registered
            ' under the plain property name, without the _Label suffix.
            If Not UserGetLabelDsc(NameOf(ActivityPlan), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(ActivityPlan), "Activity Plan")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Visible when the hook says Show or gives no opinion; unlike the rate and date flags, the
    ''' Guid value is never inspected here.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityPlan))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Academic year reference taken from the model, with the same design-mode fallback as the
    ''' other Guid members.
    ''' </summary>
    Public ReadOnly Property AcademicYear As Guid Implements ILKActivityPlanYearViewModel.AcademicYear
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                Return LKActivityPlanYearModel.AcademicYear
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for AcademicYear; the hook is asked first and the language table with "Academic
    ''' Year" as default is asked only if the hook declines.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(AcademicYear), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(AcademicYear), "Academic Year")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Visibility ignores the AcademicYear value, so under Notspecified the field shows even if the
    ''' model holds a fixed or unset Guid.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional rate reference; Guid? lets the view tell a missing rate apart from a present one,
    ''' and ActivityRate_Visible depends on that.
    ''' </summary>
    Public ReadOnly Property ActivityRate As Guid? Implements ILKActivityPlanYearViewModel.ActivityRate
        Get
            ' In design mode a Guid with a value is returned, so the Nothing test in
            ' ActivityRate_Visible finds a value and the designer shows the field.
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                ' The outer test has already excluded a missing model, so this branch depends only
                ' on HasValue: a rate present in the model is passed through unchanged.
                If LKActivityPlanYearModel IsNot Nothing _
        AndAlso LKActivityPlanYearModel.ActivityRate.HasValue Then
                    Return LKActivityPlanYearModel.ActivityRate
                Else
                    ' No rate in the model yields Nothing, which ActivityRate_Visible treats as
                    ' hidden when no rule is set.
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(ActivityRate), "Activity Rate")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the rate: an explicit Show or Hide wins, and only the Notspecified case looks
    ''' at the data.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hides an unset rate when no rule is given; for example a model with
                    ' ActivityRate.HasValue False gives Nothing above, and this branch returns
                    ' False.
                    If ActivityRate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-letter frequency code from the model; Frequency_Formatted maps it to display text and
    ''' Frequency_Visible checks it for emptiness.
    ''' </summary>
    Public ReadOnly Property Frequency As String Implements ILKActivityPlanYearViewModel.Frequency
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                ' Design-time sample code; through Frequency_Formatted it shows as "BiWeekly" in a
                ' designer preview unless the format hook overrides it.
                Return "B"

            Else
                Return LKActivityPlanYearModel.Frequency
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the frequency code: a hook-provided string wins, otherwise the fixed
    ''' code-to-text table below is used.
    ''' </summary>
    Public ReadOnly Property Frequency_Formatted As String
        Get
            Dim sFormat As String = ""
            ' When the hook succeeds it has filled sFormat and the table is skipped entirely, so
            ' custom text replaces the built-in names.
            If Not UserGetFormattedValue(NameOf(Frequency), sFormat) Then
                ' Guards the Select Case against a Nothing code and returns an empty string, the
                ' same result as an unknown code.
                If Frequency Is Nothing Then Return ""
                ' Maps B to BiWeekly, M to Monthly, N to None and W to Weekly; for example a model
                ' holding "W" yields "Weekly".
                Select Case Frequency
                    Case "B"
                        Return "BiWeekly"
                    Case "M"
                        Return "Monthly"
                    Case "N"
                        Return "None"
                    Case "W"
                        Return "Weekly"
                    ' Any code outside the four listed letters, including an empty string, formats
                    ' as an empty string and does not raise an error.
                    Case Else
                        Return ""
                End Select
            End If
            ' Reached only when the hook reported success, so this returns the hook's text.
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Frequency_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Frequency), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Frequency), "Frequency")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the frequency field; under Notspecified it depends on whether a code is
    ''' present.
    ''' </summary>
    Public ReadOnly Property Frequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Frequency))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visual Basic string equality treats Nothing as equal to "", so both a
                    ' Nothing code and an empty code hide the field here, while "N" (None) still
                    ' shows it.
                    If Frequency = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility for the BiWeekly choice; the key is a literal string and is not tied
    ''' to any property by NameOf, so renaming Frequency leaves it unchanged.
    ''' </summary>
    Public ReadOnly Property Frequency_BiWeekly_Visible As Boolean
        Get
            ' The current Frequency value is not consulted, so this option shows whenever the hook
            ' returns Show or Notspecified, whichever code is selected.
            Select Case UserCodeCheckVisibility("Frequency_BiWeekly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-option flag for the Monthly choice, keyed as "Frequency_Monthly"; it follows the same
    ''' mapping as the other option flags and ignores the selected code.
    ''' </summary>
    Public ReadOnly Property Frequency_Monthly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Frequency_Monthly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-option flag for the None choice; hiding it through the hook does not change
    ''' Frequency_Formatted, which still renders "N" as "None".
    ''' </summary>
    Public ReadOnly Property Frequency_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Frequency_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-option flag for the Weekly choice under the key "Frequency_Weekly"; only Hide or an
    ''' unlisted enum value turns it off.
    ''' </summary>
    Public ReadOnly Property Frequency_Weekly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Frequency_Weekly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Discount amount as a Single; whether it is a rate or an amount is not decided here, as
    ''' DiscountType is held separately and neither member reads the other.
    ''' </summary>
    Public ReadOnly Property Discount As Single Implements ILKActivityPlanYearViewModel.Discount
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Discount
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the discount; a hook-provided format wins, otherwise the plain general
    ''' format below is used.
    ''' </summary>
    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Discount), sFormat) Then
                ' Formats with the current culture's number rules and no fixed decimals, so 0.25
                ' shows as "0.25", or "0,25" where the culture uses a decimal comma.
                Return String.Format("{0}", Discount)
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Discount_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Discount), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Discount), "Discount")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the discount field, value-dependent under Notspecified.
    ''' </summary>
    Public ReadOnly Property Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Discount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing converts to 0 for a Single, so this hides a zero discount: 0.0
                    ' returns False while 0.25 or a negative value returns True.
                    If Discount = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Discount type code from the model; the design-time sample "N" formats as "None".
    ''' </summary>
    Public ReadOnly Property DiscountType As String Implements ILKActivityPlanYearViewModel.DiscountType
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return "N"

            Else
                Return LKActivityPlanYearModel.DiscountType
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the discount type: the hook first, then the letter table below.
    ''' </summary>
    Public ReadOnly Property DiscountType_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(DiscountType), sFormat) Then
                If DiscountType Is Nothing Then Return ""
                ' Maps N to None, P to Percentage Discount and V to Value Discount; for example
                ' "P" yields "Percentage Discount", and any other code yields "".
                Select Case DiscountType
                    Case "N"
                        Return "None"
                    Case "P"
                        Return "Percentage Discount"
                    Case "V"
                        Return "Value Discount"
                    Case Else
                        Return ""
                End Select
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property DiscountType_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(DiscountType), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(DiscountType), "Discount Type")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the discount type field; under Notspecified it checks for an empty code, not
    ''' for the code "N".
    ''' </summary>
    Public ReadOnly Property DiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DiscountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Nothing or empty code hides the field, while "N" is a non-empty string and
                    ' still shows it.
                    If DiscountType = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-option flag for the None discount type, keyed by a literal string; it does not look at
    ''' the current DiscountType.
    ''' </summary>
    Public ReadOnly Property DiscountType_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-option flag for the percentage choice; under Notspecified it returns True whatever
    ''' discount type is selected.
    ''' </summary>
    Public ReadOnly Property DiscountType_PercentageDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountType_PercentageDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-option flag for the value-discount choice; like its siblings, only the hook's answer
    ''' decides the result.
    ''' </summary>
    Public ReadOnly Property DiscountType_ValueDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountType_ValueDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Status code of the plan year, read from the model; the design-time sample "C" formats as
    ''' "Confirmed".
    ''' </summary>
    Public ReadOnly Property Status As String Implements ILKActivityPlanYearViewModel.Status
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return "C"

            Else
                Return LKActivityPlanYearModel.Status
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the status: the hook's custom text first, then the letter table.
    ''' </summary>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Status), sFormat) Then
                If Status Is Nothing Then Return ""
                ' Maps C to Confirmed, D to Draft, P to Pending and S to ScheduleRequired; for
                ' example "S" yields "ScheduleRequired", and unknown codes yield "".
                Select Case Status
                    Case "C"
                        Return "Confirmed"
                    Case "D"
                        Return "Draft"
                    Case "P"
                        Return "Pending"
                    Case "S"
                        Return "ScheduleRequired"
                    Case Else
                        Return ""
                End Select
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Status_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Status), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Status), "Status")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the status field; under Notspecified a Nothing or empty status hides it and
    ''' any code shows it.
    ''' </summary>
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Status))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Uses Visual Basic string equality, so Nothing and "" are treated alike and
                    ' both return False.
                    If Status = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-option flag for the Confirmed status under the literal key "Status_Confirmed";
    ''' independent of the current status.
    ''' </summary>
    Public ReadOnly Property Status_Confirmed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Confirmed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-option flag for the Draft status; only the hook decides, with Notspecified counting as
    ''' visible.
    ''' </summary>
    Public ReadOnly Property Status_Draft_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Draft")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-option flag for the Pending status, with the same mapping as the other option flags.
    ''' </summary>
    Public ReadOnly Property Status_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-option flag for the ScheduleRequired status; the key matches the display name used in
    ''' Status_Formatted.
    ''' </summary>
    Public ReadOnly Property Status_ScheduleRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_ScheduleRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional confirmation date; Date? lets the view tell an unset date apart from a set one, and
    ''' both the formatter and the visibility flag depend on that.
    ''' </summary>
    Public ReadOnly Property ConfirmedDate As Date? Implements ILKActivityPlanYearViewModel.ConfirmedDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                ' The design-time value is a string literal turned into a Date by Visual Basic's
                ' implicit conversion, so the designer always shows a date here.
                Return "01-Jan-2000"

            Else
                ' The model is already known to exist here, so only HasValue decides between
                ' passing the date through and returning Nothing.
                If LKActivityPlanYearModel IsNot Nothing _
        AndAlso LKActivityPlanYearModel.ConfirmedDate.HasValue Then
                    Return LKActivityPlanYearModel.ConfirmedDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the confirmation date; the hook's format wins, otherwise a short
    ''' day-month-year pattern is applied.
    ''' </summary>
    Public ReadOnly Property ConfirmedDate_Formatted As String
        Get
            Dim sFormat As String = ""
            ' The built-in formatting below runs only when the hook declines; a hook that succeeds
            ' supplies the text even when the date is unset.
            If Not UserGetFormattedValue(NameOf(ConfirmedDate), sFormat) Then
                If ConfirmedDate IsNot Nothing Then
                    ' Formats with the UI culture: "dd" is the two-digit day, "MMM" that culture's
                    ' abbreviated month name and "yy" a two-digit year.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConfirmedDate)
                End If
            End If
            ' Reached when the hook succeeded, or when it declined and the date is Nothing; in the
            ' latter case sFormat still holds what it had after the hook call, which starts out
            ' empty.
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property ConfirmedDate_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(ConfirmedDate), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(ConfirmedDate), "Confirmed Date")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the confirmation date; under Notspecified it follows whether a date is set.
    ''' </summary>
    Public ReadOnly Property ConfirmedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ConfirmedDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An unset date hides the field, so an unconfirmed record shows no date column
                    ' unless the hook says Show.
                    If ConfirmedDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Quantity from the model as an Integer; there is no _Formatted member, so the view formats it
    ''' itself.
    ''' </summary>
    Public ReadOnly Property Quantity As Integer Implements ILKActivityPlanYearViewModel.Quantity
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Quantity
            End If
        End Get
    End Property
    Public ReadOnly Property Quantity_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Quantity), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Quantity), "Quantity")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the quantity field, value-dependent under Notspecified.
    ''' </summary>
    Public ReadOnly Property Quantity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Quantity))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For an Integer, Nothing means 0, so a quantity of 0 hides the field and 1 or
                    ' -1 shows it.
                    If Quantity = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First of six term start dates that share one pattern: design-mode sample, then the model's
    ''' nullable value or Nothing.
    ''' </summary>
    Public ReadOnly Property Term1StartDate As Date? Implements ILKActivityPlanYearViewModel.Term1StartDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return "01-Jan-2000"

            Else
                If LKActivityPlanYearModel IsNot Nothing _
        AndAlso LKActivityPlanYearModel.Term1StartDate.HasValue Then
                    Return LKActivityPlanYearModel.Term1StartDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Term 1 start date as text: the hook first, otherwise the same "dd-MMM-yy" pattern under the
    ''' UI culture as ConfirmedDate.
    ''' </summary>
    Public ReadOnly Property Term1StartDate_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Term1StartDate), sFormat) Then
                If Term1StartDate IsNot Nothing Then
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Term1StartDate)
                End If
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Term1StartDate_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term1StartDate), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term1StartDate), "Term 1 Start Date")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Hides an unset term 1 start date under Notspecified; an explicit Show displays the field
    ''' even with no date.
    ''' </summary>
    Public ReadOnly Property Term1StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term1StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term1StartDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 2 start date; the HasValue test below passes a set date through and turns an unset one
    ''' into Nothing.
    ''' </summary>
    Public ReadOnly Property Term2StartDate As Date? Implements ILKActivityPlanYearViewModel.Term2StartDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return "01-Jan-2000"

            Else
                If LKActivityPlanYearModel IsNot Nothing _
        AndAlso LKActivityPlanYearModel.Term2StartDate.HasValue Then
                    Return LKActivityPlanYearModel.Term2StartDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Formatting for term 2 follows term 1: the hook's text if it succeeds, else the UI-culture
    ''' short date, else the initial empty sFormat.
    ''' </summary>
    Public ReadOnly Property Term2StartDate_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Term2StartDate), sFormat) Then
                If Term2StartDate IsNot Nothing Then
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Term2StartDate)
                End If
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Term2StartDate_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term2StartDate), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term2StartDate), "Term 2 Start Date")
            End If
            Return sCaption
        End Get
    End Property
    Public ReadOnly Property Term2StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term2StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term2StartDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 3 start date with the same design-mode sample and nullable pass-through as the other
    ''' terms.
    ''' </summary>
    Public ReadOnly Property Term3StartDate As Date? Implements ILKActivityPlanYearViewModel.Term3StartDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return "01-Jan-2000"

            Else
                If LKActivityPlanYearModel IsNot Nothing _
        AndAlso LKActivityPlanYearModel.Term3StartDate.HasValue Then
                    Return LKActivityPlanYearModel.Term3StartDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term3StartDate_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Term3StartDate), sFormat) Then
                If Term3StartDate IsNot Nothing Then
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Term3StartDate)
                End If
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Term3StartDate_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term3StartDate), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term3StartDate), "Term 3 Start Date")
            End If
            Return sCaption
        End Get
    End Property
    Public ReadOnly Property Term3StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term3StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term3StartDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 4 start date, read from the model; in design mode the literal sample date is returned
    ''' instead.
    ''' </summary>
    Public ReadOnly Property Term4StartDate As Date? Implements ILKActivityPlanYearViewModel.Term4StartDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return "01-Jan-2000"

            Else
                If LKActivityPlanYearModel IsNot Nothing _
        AndAlso LKActivityPlanYearModel.Term4StartDate.HasValue Then
                    Return LKActivityPlanYearModel.Term4StartDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term4StartDate_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Term4StartDate), sFormat) Then
                If Term4StartDate IsNot Nothing Then
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Term4StartDate)
                End If
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Term4StartDate_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term4StartDate), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term4StartDate), "Term 4 Start Date")
            End If
            Return sCaption
        End Get
    End Property
    Public ReadOnly Property Term4StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term4StartDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 5 start date; its _Visible flag hides it under Notspecified whenever this returns
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property Term5StartDate As Date? Implements ILKActivityPlanYearViewModel.Term5StartDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return "01-Jan-2000"

            Else
                If LKActivityPlanYearModel IsNot Nothing _
        AndAlso LKActivityPlanYearModel.Term5StartDate.HasValue Then
                    Return LKActivityPlanYearModel.Term5StartDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Term5StartDate_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Term5StartDate), sFormat) Then
                If Term5StartDate IsNot Nothing Then
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Term5StartDate)
                End If
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Term5StartDate_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term5StartDate), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term5StartDate), "Term 5 Start Date")
            End If
            Return sCaption
        End Get
    End Property
    Public ReadOnly Property Term5StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term5StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term5StartDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 6 start date, the last of the six term dates, with the same rules as terms 1 to 5.
    ''' </summary>
    Public ReadOnly Property Term6StartDate As Date? Implements ILKActivityPlanYearViewModel.Term6StartDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return "01-Jan-2000"

            Else
                If LKActivityPlanYearModel IsNot Nothing _
        AndAlso LKActivityPlanYearModel.Term6StartDate.HasValue Then
                    Return LKActivityPlanYearModel.Term6StartDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Nothing test comes before formatting, so an unset term 6 date falls through to the
    ''' sFormat return below.
    ''' </summary>
    Public ReadOnly Property Term6StartDate_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Term6StartDate), sFormat) Then
                If Term6StartDate IsNot Nothing Then
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Term6StartDate)
                End If
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Term6StartDate_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term6StartDate), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term6StartDate), "Term 6 Start Date")
            End If
            Return sCaption
        End Get
    End Property
    Public ReadOnly Property Term6StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term6StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term6StartDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Number of sessions in term 1; the design sample 1 is non-zero, so the visibility flag shows
    ''' the field in the designer.
    ''' </summary>
    Public ReadOnly Property Term1Sessions As Integer Implements ILKActivityPlanYearViewModel.Term1Sessions
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Term1Sessions
            End If
        End Get
    End Property
    Public ReadOnly Property Term1Sessions_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term1Sessions), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term1Sessions), "Term 1 Sessions")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the term 1 session count, value-dependent under Notspecified.
    ''' </summary>
    Public ReadOnly Property Term1Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term1Sessions))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Integer compared with Nothing means compared with 0: a term with 0 sessions
                    ' is hidden and 12 sessions is shown.
                    If Term1Sessions = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 2 session count read straight from the model; no range check is made here, so negative
    ''' counts pass through.
    ''' </summary>
    Public ReadOnly Property Term2Sessions As Integer Implements ILKActivityPlanYearViewModel.Term2Sessions
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Term2Sessions
            End If
        End Get
    End Property
    Public ReadOnly Property Term2Sessions_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term2Sessions), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term2Sessions), "Term 2 Sessions")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Same rule as term 1: zero sessions hides the field when no rule is set, any other count
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property Term2Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term2Sessions))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term2Sessions = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 3 session count with the same design-mode sample of 1.
    ''' </summary>
    Public ReadOnly Property Term3Sessions As Integer Implements ILKActivityPlanYearViewModel.Term3Sessions
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Term3Sessions
            End If
        End Get
    End Property
    Public ReadOnly Property Term3Sessions_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term3Sessions), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term3Sessions), "Term 3 Sessions")
            End If
            Return sCaption
        End Get
    End Property
    Public ReadOnly Property Term3Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term3Sessions))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term3Sessions = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 4 session count; only its _Label and _Visible companions exist, no formatted text.
    ''' </summary>
    Public ReadOnly Property Term4Sessions As Integer Implements ILKActivityPlanYearViewModel.Term4Sessions
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Term4Sessions
            End If
        End Get
    End Property
    Public ReadOnly Property Term4Sessions_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term4Sessions), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term4Sessions), "Term 4 Sessions")
            End If
            Return sCaption
        End Get
    End Property
    Public ReadOnly Property Term4Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4Sessions))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term4Sessions = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 5 session count, passed through from the model unchanged.
    ''' </summary>
    Public ReadOnly Property Term5Sessions As Integer Implements ILKActivityPlanYearViewModel.Term5Sessions
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Term5Sessions
            End If
        End Get
    End Property
    Public ReadOnly Property Term5Sessions_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term5Sessions), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term5Sessions), "Term 5 Sessions")
            End If
            Return sCaption
        End Get
    End Property
    Public ReadOnly Property Term5Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term5Sessions))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term5Sessions = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 6 session count, the last of the six session counts.
    ''' </summary>
    Public ReadOnly Property Term6Sessions As Integer Implements ILKActivityPlanYearViewModel.Term6Sessions
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Term6Sessions
            End If
        End Get
    End Property
    Public ReadOnly Property Term6Sessions_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term6Sessions), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term6Sessions), "Term 6 Sessions")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified a term 6 count of 0 hides the field; Show still displays it as 0.
    ''' </summary>
    Public ReadOnly Property Term6Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term6Sessions))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term6Sessions = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Cost for term 1 as a Decimal; the design-time sample 1 formats as one unit of the current
    ''' culture's currency.
    ''' </summary>
    Public ReadOnly Property Term1Cost As Decimal Implements ILKActivityPlanYearViewModel.Term1Cost
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Term1Cost
            End If
        End Get
    End Property
    ''' <summary>
    ''' Term 1 cost as text: the hook's format if it succeeds, otherwise a currency format.
    ''' </summary>
    Public ReadOnly Property Term1Cost_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Term1Cost), sFormat) Then
                ' "{0:c}" without a format provider uses the current culture, not the UI culture
                ' used for dates; for example 12.5 becomes the culture's currency symbol with
                ' "12.50" under a two-decimal currency.
                Return String.Format("{0:c}", Term1Cost)
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Term1Cost_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term1Cost), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term1Cost), "Term 1 Cost")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the term 1 cost, value-dependent under Notspecified.
    ''' </summary>
    Public ReadOnly Property Term1Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term1Cost))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Decimal Nothing is 0, so a zero cost hides the field and 0.01 shows it; an
                    ' explicit Show displays a zero cost as formatted currency.
                    If Term1Cost = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 2 cost from the model, with the same design-mode sample and currency formatting as term
    ''' 1.
    ''' </summary>
    Public ReadOnly Property Term2Cost As Decimal Implements ILKActivityPlanYearViewModel.Term2Cost
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Term2Cost
            End If
        End Get
    End Property
    ''' <summary>
    ''' Term 2 cost text; because the built-in branch always returns, the final Return is reached
    ''' only after the hook succeeded.
    ''' </summary>
    Public ReadOnly Property Term2Cost_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Term2Cost), sFormat) Then
                Return String.Format("{0:c}", Term2Cost)
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Term2Cost_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term2Cost), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term2Cost), "Term 2 Cost")
            End If
            Return sCaption
        End Get
    End Property
    Public ReadOnly Property Term2Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term2Cost))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term2Cost = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 3 cost, passed through from the model as a Decimal.
    ''' </summary>
    Public ReadOnly Property Term3Cost As Decimal Implements ILKActivityPlanYearViewModel.Term3Cost
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Term3Cost
            End If
        End Get
    End Property
    Public ReadOnly Property Term3Cost_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Term3Cost), sFormat) Then
                Return String.Format("{0:c}", Term3Cost)
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Term3Cost_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term3Cost), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term3Cost), "Term 3 Cost")
            End If
            Return sCaption
        End Get
    End Property
    Public ReadOnly Property Term3Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term3Cost))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term3Cost = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 4 cost; its _Formatted, _Label and _Visible companions follow the term 1 rules.
    ''' </summary>
    Public ReadOnly Property Term4Cost As Decimal Implements ILKActivityPlanYearViewModel.Term4Cost
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Term4Cost
            End If
        End Get
    End Property
    Public ReadOnly Property Term4Cost_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Term4Cost), sFormat) Then
                Return String.Format("{0:c}", Term4Cost)
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Term4Cost_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term4Cost), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term4Cost), "Term 4 Cost")
            End If
            Return sCaption
        End Get
    End Property
    Public ReadOnly Property Term4Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4Cost))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term4Cost = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 5 cost, read from the model or the design sample of 1.
    ''' </summary>
    Public ReadOnly Property Term5Cost As Decimal Implements ILKActivityPlanYearViewModel.Term5Cost
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Term5Cost
            End If
        End Get
    End Property
    Public ReadOnly Property Term5Cost_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Term5Cost), sFormat) Then
                Return String.Format("{0:c}", Term5Cost)
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Term5Cost_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term5Cost), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term5Cost), "Term 5 Cost")
            End If
            Return sCaption
        End Get
    End Property
    Public ReadOnly Property Term5Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term5Cost))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term5Cost = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 6 cost, the last of the six cost columns.
    ''' </summary>
    Public ReadOnly Property Term6Cost As Decimal Implements ILKActivityPlanYearViewModel.Term6Cost
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Term6Cost
            End If
        End Get
    End Property
    ''' <summary>
    ''' Currency text for term 6; a zero cost still formats, for example as the currency symbol with
    ''' "0.00", even though the visibility flag would hide it under Notspecified.
    ''' </summary>
    Public ReadOnly Property Term6Cost_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Term6Cost), sFormat) Then
                Return String.Format("{0:c}", Term6Cost)
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Term6Cost_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term6Cost), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term6Cost), "Term 6 Cost")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Hides a zero term 6 cost when no rule is set.
    ''' </summary>
    Public ReadOnly Property Term6Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term6Cost))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term6Cost = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Amount invoiced for term 1 as a Decimal, kept separate from Term1Cost; nothing in this class
    ''' compares the two.
    ''' </summary>
    Public ReadOnly Property Term1Invoiced As Decimal Implements ILKActivityPlanYearViewModel.Term1Invoiced
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Term1Invoiced
            End If
        End Get
    End Property
    ''' <summary>
    ''' Invoiced amount as current-culture currency text unless the hook supplies its own format.
    ''' </summary>
    Public ReadOnly Property Term1Invoiced_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Term1Invoiced), sFormat) Then
                Return String.Format("{0:c}", Term1Invoiced)
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Term1Invoiced_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term1Invoiced), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term1Invoiced), "Term 1 Invoiced")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the term 1 invoiced amount, value-dependent under Notspecified.
    ''' </summary>
    Public ReadOnly Property Term1Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term1Invoiced))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing invoiced yet means 0, which hides the field; any non-zero amount,
                    ' including a negative credit, shows it.
                    If Term1Invoiced = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 2 invoiced amount, passed through from the model.
    ''' </summary>
    Public ReadOnly Property Term2Invoiced As Decimal Implements ILKActivityPlanYearViewModel.Term2Invoiced
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Term2Invoiced
            End If
        End Get
    End Property
    Public ReadOnly Property Term2Invoiced_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Term2Invoiced), sFormat) Then
                Return String.Format("{0:c}", Term2Invoiced)
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Term2Invoiced_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term2Invoiced), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term2Invoiced), "Term 2 Invoiced")
            End If
            Return sCaption
        End Get
    End Property
    Public ReadOnly Property Term2Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term2Invoiced))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term2Invoiced = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 3 invoiced amount, with the same currency formatting and zero-hides rule as term 1.
    ''' </summary>
    Public ReadOnly Property Term3Invoiced As Decimal Implements ILKActivityPlanYearViewModel.Term3Invoiced
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Term3Invoiced
            End If
        End Get
    End Property
    Public ReadOnly Property Term3Invoiced_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Term3Invoiced), sFormat) Then
                Return String.Format("{0:c}", Term3Invoiced)
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Term3Invoiced_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term3Invoiced), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term3Invoiced), "Term 3 Invoiced")
            End If
            Return sCaption
        End Get
    End Property
    Public ReadOnly Property Term3Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term3Invoiced))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term3Invoiced = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 4 invoiced amount; the design sample is 1, so it is visible in the designer.
    ''' </summary>
    Public ReadOnly Property Term4Invoiced As Decimal Implements ILKActivityPlanYearViewModel.Term4Invoiced
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Term4Invoiced
            End If
        End Get
    End Property
    Public ReadOnly Property Term4Invoiced_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Term4Invoiced), sFormat) Then
                Return String.Format("{0:c}", Term4Invoiced)
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Term4Invoiced_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term4Invoiced), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term4Invoiced), "Term 4 Invoiced")
            End If
            Return sCaption
        End Get
    End Property
    Public ReadOnly Property Term4Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4Invoiced))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term4Invoiced = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 5 invoiced amount read from the model.
    ''' </summary>
    Public ReadOnly Property Term5Invoiced As Decimal Implements ILKActivityPlanYearViewModel.Term5Invoiced
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Term5Invoiced
            End If
        End Get
    End Property
    Public ReadOnly Property Term5Invoiced_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Term5Invoiced), sFormat) Then
                Return String.Format("{0:c}", Term5Invoiced)
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Term5Invoiced_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term5Invoiced), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term5Invoiced), "Term 5 Invoiced")
            End If
            Return sCaption
        End Get
    End Property
    Public ReadOnly Property Term5Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term5Invoiced))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term5Invoiced = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term 6 invoiced amount, the last of the six invoiced columns.
    ''' </summary>
    Public ReadOnly Property Term6Invoiced As Decimal Implements ILKActivityPlanYearViewModel.Term6Invoiced
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.Term6Invoiced
            End If
        End Get
    End Property
    Public ReadOnly Property Term6Invoiced_Formatted As String
        Get
            Dim sFormat As String = ""
            If Not UserGetFormattedValue(NameOf(Term6Invoiced), sFormat) Then
                Return String.Format("{0:c}", Term6Invoiced)
            End If
            Return sFormat
        End Get
    End Property
    Public ReadOnly Property Term6Invoiced_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Term6Invoiced), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Term6Invoiced), "Term 6 Invoiced")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified a zero term 6 invoiced amount hides the field, like the other invoiced
    ''' amounts.
    ''' </summary>
    Public ReadOnly Property Term6Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term6Invoiced))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Term6Invoiced = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the model; the design-time sample is False.
    ''' </summary>
    Public ReadOnly Property Virtual As Boolean Implements ILKActivityPlanYearViewModel.Virtual
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return False

            Else
                Return LKActivityPlanYearModel.Virtual
            End If
        End Get
    End Property
    Public ReadOnly Property Virtual_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(Virtual), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(Virtual), "Virtual")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the Virtual flag; the value is never consulted, so a False flag is still
    ''' shown when no rule is set.
    ''' </summary>
    Public ReadOnly Property Virtual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Virtual))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A check like the numeric ones here would hide every False value, so this
                    ' branch returns True whatever the flag holds.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' School year as an Integer from the model, separate from the AcademicYear Guid.
    ''' </summary>
    Public ReadOnly Property SchoolYear As Integer Implements ILKActivityPlanYearViewModel.SchoolYear
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.SchoolYear
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolYear_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(SchoolYear), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(SchoolYear), "School Year")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the school year, value-dependent under Notspecified.
    ''' </summary>
    Public ReadOnly Property SchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SchoolYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A school year of 0 is hidden, and any non-zero number is shown.
                    If SchoolYear = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Pupil count from the model as an Integer, with a design-time sample of 1.
    ''' </summary>
    Public ReadOnly Property NoOfPupils As Integer Implements ILKActivityPlanYearViewModel.NoOfPupils
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityPlanYearModel Is Nothing Then
                Return 1

            Else
                Return LKActivityPlanYearModel.NoOfPupils
            End If
        End Get
    End Property
    Public ReadOnly Property NoOfPupils_Label As String
        Get
            Dim sCaption As String = ""
            If Not UserGetLabelDsc(NameOf(NoOfPupils), sCaption) Then
                sCaption = XperiosLanguage.GetLanguageString(NameOf(NoOfPupils), "No Of Pupils")
            End If
            Return sCaption
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the pupil count under the usual hook mapping.
    ''' </summary>
    Public ReadOnly Property NoOfPupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(NoOfPupils))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero pupils hides the field under Notspecified; a count such as 25 shows it.
                    If NoOfPupils = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Computed on every read by the base class's GetDisplayName; this class adds no text of its
    ''' own.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property
#End Region

#Region "Lookups"
#End Region

#Region "Childresn"
#End Region

#Region "Methods"
    ''' <summary>
    ''' Loads the record by ID unless one is already held; the parameter shadows the ID property,
    ''' and the result reports either the lookup's failure or a freshly built ServerReplyContext.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' Returns at once if any record is held, without comparing IDs, so a call with a different
        ' ID keeps the existing record and does not fetch.
        If LKActivityPlanYearModel IsNot Nothing Then Return New ServerReplyContext

        ' A new proxy is created for each fetch; two calls made before the first completes both
        ' reach this lookup, and the one that completes last sets the model.
        Dim reply As ServerLKModelReplyContext(Of LKActivityPlanYearModel) = Await New ActivityPlanYearProxy() _
        .ActivityPlanYearLookupItemAsync(ID)

        ' On failure the model stays Nothing and the reply is converted for the caller, so a later
        ' call tries the lookup again.
        If reply.Success = False Then Return reply.ToServerReplyContext

        ' Assigns through the property setter, so PropertyChanged fires for
        ' LKActivityPlanYearModel; if reply.Model is Nothing the next call fetches again.
        LKActivityPlanYearModel = reply.Model

        ' Success and the already-loaded case return the same kind of freshly constructed context,
        ' so callers cannot tell whether a fetch took place.
        Return New ServerReplyContext
    End Function

#End Region

End Class
