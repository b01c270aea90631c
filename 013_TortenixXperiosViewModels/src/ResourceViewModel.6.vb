' Exposes columns of the activity-rate and resource-group lookup records as read-only properties
' of the resource view model. Each field has a value getter, a label, a visibility flag and, for
' some fields, a formatted text. Value getters read through ActivityRate_ActivityRateLK or
' ResourceGroup_ResourceGroupLK, fall back to a default when that lookup is Nothing, and return
' fixed sample values while Bootstrapper.IsDesignMode is set. Label, formatted and visibility
' getters first pass the field's key to the UserGetLabelDsc, UserGetFormattedValue or
' UserCodeCheckVisibility hook, and use the built-in fallback only when the hook gives no answer.
' In Detail mode some fields are hidden when their value is empty, zero or Nothing, so those flags
' depend on the value getters and therefore on the lookups being loaded.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy

Partial Public Class ResourceViewModel
    Implements IActivityServiceViewModel

#Region "VSEditor (tblActivityRate)"

#Region "ActivityRate_OfferTermBreakStart"
    ''' <summary>
    ''' The VSEditor attribute ties the property to table tblActivityRate and column
    ''' OfferTermBreakStart. The hook keys used below are string literals such as
    ''' "ActivityRate_OfferTermBreakStart", so they do not follow a rename of the property.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart As Boolean
        Get
            ' In design mode no lookup is touched and a fixed False is returned, so the getter
            ' works without any loaded record.
            If Bootstrapper.IsDesignMode Then Return False
            ' The lookup is read once into a local so the Nothing check and the field read use the
            ' same object, even if ActivityRate_ActivityRateLK would give a different result on a
            ' second read.
            Dim vm = ActivityRate_ActivityRateLK
            ' With no activity-rate record the flag reads as False, which looks the same as a
            ' stored False.
            If vm Is Nothing Then Return False
            Return vm.OfferTermBreakStart
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Label As String
        Get
            Dim value As String = ""
            ' The hook is asked first with the field key. If it returns True, value is returned as
            ' it stands after the call. Otherwise the language string for key OfferTermBreakStart
            ' is used, with "Offer Term Break Start" as the text given alongside the key.
            If Not UserGetLabelDsc("ActivityRate_OfferTermBreakStart", value) Then
                value = XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Visible As Boolean
        Get
            ' Hide and Show from the hook decide outright. Notspecified falls through to the view
            ' mode, and every branch there returns True. An unspecified field is therefore shown
            ' in Detail, in both edit modes and in any other mode.
            Select Case UserCodeCheckVisibility("ActivityRate_OfferTermBreakStart")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Detail : Return True
                        Case ViewModes.EditInline, ViewModes.EditPopup : Return True
                        Case Else : Return True
                    End Select
            End Select
            ' Reached only for a hook result other than the three handled values, which leaves the
            ' field hidden.
            Return False
        End Get
    End Property
#End Region
#Region "ActivityRate_OfferDelivery"
    ''' <summary>
    ''' Follows the same pattern over column OfferDelivery: False in design mode or when the lookup
    ''' is Nothing, and no value-based hiding in Detail.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferDelivery")>
    Public ReadOnly Property ActivityRate_OfferDelivery As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim vm = ActivityRate_ActivityRateLK
            If vm Is Nothing Then Return False
            Return vm.OfferDelivery
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferDelivery_Label As String
        Get
            Dim value As String = ""
            ' This label follows the same hook-then-language-string order, with key OfferDelivery.
            If Not UserGetLabelDsc("ActivityRate_OfferDelivery", value) Then
                value = XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferDelivery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferDelivery")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Detail : Return True
                        Case ViewModes.EditInline, ViewModes.EditPopup : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "ActivityRate_RequestDeposit"
    ''' <summary>
    ''' Follows the same pattern over column RequestDeposit: False in design mode or without a
    ''' lookup, and shown whenever the hook leaves visibility unspecified.
    ''' </summary>
    <VSEditor("tblActivityRate", "RequestDeposit")>
    Public ReadOnly Property ActivityRate_RequestDeposit As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim vm = ActivityRate_ActivityRateLK
            If vm Is Nothing Then Return False
            Return vm.RequestDeposit
        End Get
    End Property
    Public ReadOnly Property ActivityRate_RequestDeposit_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ActivityRate_RequestDeposit", value) Then
                value = XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ActivityRate_RequestDeposit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_RequestDeposit")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Detail : Return True
                        Case ViewModes.EditInline, ViewModes.EditPopup : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "ActivityRate_DiscountIfPupilInCentreTuition"
    ''' <summary>
    ''' The discount columns are Single and are displayed as percentages by the _Formatted property,
    ''' so a stored 0.1 appears as ten percent.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition As Single
        Get
            ' Design mode returns 1, which is non-zero, so the Detail visibility test keeps the
            ' field shown. Formatted, it reads 100.00 with the culture's percent sign.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim vm = ActivityRate_ActivityRateLK
            ' A missing lookup gives 0, which the Detail view then hides, just as it hides a
            ' stored zero.
            If vm Is Nothing Then Return 0
            Return vm.DiscountIfPupilInCentreTuition
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Formatted As String
        Get
            Dim value As String = ""
            ' A formatted value from the hook takes precedence over the built-in format.
            If Not UserGetFormattedValue("ActivityRate_DiscountIfPupilInCentreTuition", value) Then
                ' P2 multiplies by 100 and keeps two decimals under the current culture. A stored
                ' 0.125 gives 12.50 with the percent sign, and a missing lookup gives 0.00.
                value = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInCentreTuition)
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ActivityRate_DiscountIfPupilInCentreTuition", value) Then
                value = XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInCentreTuition")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Detail hides the field when the discount is exactly 0, whether it was
                        ' stored as 0 or defaulted because the lookup is Nothing. EditInline and
                        ' EditPopup show it regardless of value. For example, 0.05 is shown in
                        ' Detail and 0 is not.
                        Case ViewModes.Detail : If ActivityRate_DiscountIfPupilInCentreTuition = 0 Then Return False Else Return True
                        Case ViewModes.EditInline, ViewModes.EditPopup : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "ActivityRate_DiscountIfPupilInDirectSchoolTuition"
    ''' <summary>
    ''' Follows the same shape as the centre-tuition discount, over column
    ''' DiscountIfPupilInDirectSchoolTuition: 1 in design mode, 0 without a lookup, percent
    ''' formatting, and hidden in Detail when 0.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim vm = ActivityRate_ActivityRateLK
            If vm Is Nothing Then Return 0
            Return vm.DiscountIfPupilInDirectSchoolTuition
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Formatted As String
        Get
            Dim value As String = ""
            ' Without a hook value, a stored 0.3 formats as 30.00 with the culture's percent sign.
            If Not UserGetFormattedValue("ActivityRate_DiscountIfPupilInDirectSchoolTuition", value) Then
                value = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInDirectSchoolTuition)
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ActivityRate_DiscountIfPupilInDirectSchoolTuition", value) Then
                value = XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInDirectSchoolTuition")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Detail : If ActivityRate_DiscountIfPupilInDirectSchoolTuition = 0 Then Return False Else Return True
                        Case ViewModes.EditInline, ViewModes.EditPopup : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "ActivityRate_DiscountIfPupilInIndirectSchoolTuition"
    ''' <summary>
    ''' Follows the same shape again, over column DiscountIfPupilInIndirectSchoolTuition, read
    ''' through the activity-rate lookup.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim vm = ActivityRate_ActivityRateLK
            If vm Is Nothing Then Return 0
            Return vm.DiscountIfPupilInIndirectSchoolTuition
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("ActivityRate_DiscountIfPupilInIndirectSchoolTuition", value) Then
                value = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInIndirectSchoolTuition)
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ActivityRate_DiscountIfPupilInIndirectSchoolTuition", value) Then
                value = XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInIndirectSchoolTuition")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A zero indirect-school discount is hidden only in Detail. Edit modes and
                        ' other modes still show it.
                        Case ViewModes.Detail : If ActivityRate_DiscountIfPupilInIndirectSchoolTuition = 0 Then Return False Else Return True
                        Case ViewModes.EditInline, ViewModes.EditPopup : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "ActivityRate_DiscountIfPupilInGroup"
    ''' <summary>
    ''' Follows the same shape, over column DiscountIfPupilInGroup.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim vm = ActivityRate_ActivityRateLK
            If vm Is Nothing Then Return 0
            Return vm.DiscountIfPupilInGroup
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("ActivityRate_DiscountIfPupilInGroup", value) Then
                value = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInGroup)
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ActivityRate_DiscountIfPupilInGroup", value) Then
                value = XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInGroup")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' With DiscountIfPupilInGroup at 0.2, Detail shows the field and the
                        ' formatted text is 20.00 with the percent sign. At 0 it is hidden in
                        ' Detail but shown in EditInline and EditPopup.
                        Case ViewModes.Detail : If ActivityRate_DiscountIfPupilInGroup = 0 Then Return False Else Return True
                        Case ViewModes.EditInline, ViewModes.EditPopup : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "ActivityRate_BillingMethod"
    ''' <summary>
    ''' MaxLength 1 fits the single-letter codes that the formatted property maps, D and S.
    ''' </summary>
    <VSEditor("tblActivityRate", "BillingMethod", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_BillingMethod As String
        Get
            ' Design mode returns D, which the formatted property shows as Diary and the Detail
            ' test treats as non-empty.
            If Bootstrapper.IsDesignMode Then Return "D"
            Dim vm = ActivityRate_ActivityRateLK
            ' Without a lookup the code is Nothing. The formatted property turns this into an
            ' empty string, and the Detail test treats it as empty.
            If vm Is Nothing Then Return Nothing
            Return vm.BillingMethod
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BillingMethod_Formatted As String
        Get
            Dim value As String = ""
            ' When the hook supplies no formatting, the code is mapped directly and returned from
            ' inside the branch, bypassing value. D gives Diary, S gives Schedule, and Nothing or
            ' any other code gives an empty string.
            If Not UserGetFormattedValue("ActivityRate_BillingMethod", value) Then
                If ActivityRate_BillingMethod Is Nothing Then
                    Return ""
                Else
                    Select Case ActivityRate_BillingMethod
                        Case "D" : Return "Diary"
                        Case "S" : Return "Schedule"
                        Case Else : Return ""
                    End Select
                End If
            End If
            ' Reached only when the hook returned True, so the hook's text is returned.
            Return value
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BillingMethod_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ActivityRate_BillingMethod", value) Then
                value = XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BillingMethod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_BillingMethod")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Visual Basic, comparing a Nothing string to "" with = yields True.
                        ' Detail therefore hides the field both when the code is empty and when
                        ' the lookup is missing.
                        Case ViewModes.Detail : If ActivityRate_BillingMethod = "" Then Return False Else Return True
                        Case ViewModes.EditInline, ViewModes.EditPopup : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#Region "ActivityRate_BillingMethod"
    ''' <summary>
    ''' Controls visibility of the individual Diary and Schedule options of the billing method, each
    ''' under its own hook key. Unlike the field flags, these ignore ViewMode and show the option
    ''' whenever the hook leaves it unspecified.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Diary_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_BillingMethod_Diary")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Any hook result other than Hide, Show or Notspecified hides the Diary option.
            Return False
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BillingMethod_Schedule_Visible As Boolean
        Get
            ' Uses the same rule as the Diary option, keyed by
            ' "ActivityRate_BillingMethod_Schedule".
            Select Case UserCodeCheckVisibility("ActivityRate_BillingMethod_Schedule")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region
    ''' <summary>
    ''' Archive has only a label and a visibility flag here. Its language key Archive is shared with
    ''' ResourceGroup_Archive_Label, but the hook keys differ, so the hook can answer each one
    ''' separately.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ActivityRate_Archive", value) Then
                value = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Unspecified visibility returns True in every view mode, so only the hook can hide this
    ''' field.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Detail : Return True
                        Case ViewModes.EditInline, ViewModes.EditPopup : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "VSEditor (tblResourceGroup)"

#Region "ResourceGroup_ResourceGroupDsc"
    ''' <summary>
    ''' Resource-group fields read through ResourceGroup_ResourceGroupLK instead of the
    ''' activity-rate lookup. MaxLength 100 is carried on the attribute.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc As String
        Get
            ' The design-mode placeholder is a non-empty string, so the Detail test keeps the
            ' field visible.
            If Bootstrapper.IsDesignMode Then Return "(ResourceGroupDsc Value)"
            Dim vm = ResourceGroup_ResourceGroupLK
            If vm Is Nothing Then Return Nothing
            Return vm.ResourceGroupDsc
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceGroup_ResourceGroupDsc", value) Then
                ' Label key ResourceGroupDsc falls back to "Resource Group", the same English text
                ' used for the group as a whole.
                value = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceGroupDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A Nothing or empty description hides the field in Detail, by the same
                        ' Visual Basic rule that a Nothing string equals "".
                        Case ViewModes.Detail : If ResourceGroup_ResourceGroupDsc = "" Then Return False Else Return True
                        Case ViewModes.EditInline, ViewModes.EditPopup : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "ResourceGroup_ResourceCategory"
    <VSEditor("tblResourceGroup", "ResourceCategory")>
    Public ReadOnly Property ResourceGroup_ResourceCategory As Guid
        Get
            ' Design mode returns a Guid parsed from a fixed literal on each read, without
            ' touching the lookup.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm = ResourceGroup_ResourceGroupLK
            ' The property type is a non-nullable Guid, so Return Nothing converts to the Guid
            ' default value. A missing group record can't be told apart from a stored default by
            ' reading this property.
            If vm Is Nothing Then Return Nothing
            Return vm.ResourceCategory
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategory_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceGroup_ResourceCategory", value) Then
                value = XperiosLanguage.GetLanguageString("ResourceCategory", "Resource Category")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategory")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' There is no value-based Detail hiding for this non-nullable Guid, so an
                        ' unspecified hook result always shows it.
                        Case ViewModes.Detail : Return True
                        Case ViewModes.EditInline, ViewModes.EditPopup : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "ResourceGroup_VATCode"
    ''' <summary>
    ''' VAT code follows the same Guid pattern as the category, including the default returned when
    ''' the group lookup is Nothing.
    ''' </summary>
    <VSEditor("tblResourceGroup", "VATCode")>
    Public ReadOnly Property ResourceGroup_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm = ResourceGroup_ResourceGroupLK
            If vm Is Nothing Then Return Nothing
            Return vm.VATCode
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_VATCode_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceGroup_VATCode", value) Then
                ' The fallback text is "VATCode", the same as its key, with no space inserted as
                ' the other labels have.
                value = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_VATCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Detail : Return True
                        Case ViewModes.EditInline, ViewModes.EditPopup : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "ResourceGroup_LedgerCode"
    ''' <summary>
    ''' Ledger code follows the same non-nullable Guid pattern, read from the group lookup's
    ''' LedgerCode.
    ''' </summary>
    <VSEditor("tblResourceGroup", "LedgerCode")>
    Public ReadOnly Property ResourceGroup_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm = ResourceGroup_ResourceGroupLK
            If vm Is Nothing Then Return Nothing
            Return vm.LedgerCode
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_LedgerCode_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceGroup_LedgerCode", value) Then
                value = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_LedgerCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Detail : Return True
                        Case ViewModes.EditInline, ViewModes.EditPopup : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "ResourceGroup_ActivityRate"
    ''' <summary>
    ''' This activity-rate reference is a nullable Guid. Return Nothing from a missing lookup gives
    ''' a null value, and the record's own value passes through unchanged, null included.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ActivityRate")>
    Public ReadOnly Property ResourceGroup_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm = ResourceGroup_ResourceGroupLK
            If vm Is Nothing Then Return Nothing
            Return vm.ActivityRate
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ActivityRate_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceGroup_ActivityRate", value) Then
                value = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ActivityRate")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Detail hides the field when it is null, whether from a missing lookup or
                        ' a null column. In design mode the parsed placeholder is non-null, so the
                        ' field shows.
                        Case ViewModes.Detail : If ResourceGroup_ActivityRate Is Nothing Then Return False Else Return True
                        Case ViewModes.EditInline, ViewModes.EditPopup : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "ResourceGroup_OfferForHire"
    <VSEditor("tblResourceGroup", "OfferForHire")>
    Public ReadOnly Property ResourceGroup_OfferForHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim vm = ResourceGroup_ResourceGroupLK
            ' For a Boolean, Return Nothing converts to False, so a missing group reads the same
            ' as a stored False.
            If vm Is Nothing Then Return Nothing
            Return vm.OfferForHire
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_OfferForHire_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceGroup_OfferForHire", value) Then
                value = XperiosLanguage.GetLanguageString("OfferForHire", "Offer For Hire")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_OfferForHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_OfferForHire")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Boolean flags have no value-based Detail hiding, so a False flag is
                        ' still shown.
                        Case ViewModes.Detail : Return True
                        Case ViewModes.EditInline, ViewModes.EditPopup : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "ResourceGroup_OfferForSale"
    ''' <summary>
    ''' Follows the same Boolean pattern as OfferForHire, over column OfferForSale, with False for
    ''' both design mode and a missing lookup.
    ''' </summary>
    <VSEditor("tblResourceGroup", "OfferForSale")>
    Public ReadOnly Property ResourceGroup_OfferForSale As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim vm = ResourceGroup_ResourceGroupLK
            If vm Is Nothing Then Return Nothing
            Return vm.OfferForSale
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_OfferForSale_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceGroup_OfferForSale", value) Then
                value = XperiosLanguage.GetLanguageString("OfferForSale", "Offer For Sale")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_OfferForSale_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_OfferForSale")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Detail : Return True
                        Case ViewModes.EditInline, ViewModes.EditPopup : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "ResourceGroup_AdditionalInformationForm"
    ''' <summary>
    ''' This is a nullable Guid like ResourceGroup_ActivityRate, so a missing lookup or a null
    ''' column gives null rather than a default Guid.
    ''' </summary>
    <VSEditor("tblResourceGroup", "AdditionalInformationForm")>
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim vm = ResourceGroup_ResourceGroupLK
            If vm Is Nothing Then Return Nothing
            Return vm.AdditionalInformationForm
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceGroup_AdditionalInformationForm", value) Then
                value = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_AdditionalInformationForm")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Detail hides the form reference when it is null. Edit modes show it even
                        ' then.
                        Case ViewModes.Detail : If ResourceGroup_AdditionalInformationForm Is Nothing Then Return False Else Return True
                        Case ViewModes.EditInline, ViewModes.EditPopup : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
    ''' <summary>
    ''' The group's Archive label shares language key Archive with ActivityRate_Archive_Label but is
    ''' asked of the hook under its own key, "ResourceGroup_Archive".
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Archive_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceGroup_Archive", value) Then
                value = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_Archive_Visible As Boolean
        Get
            ' Shown in every view mode unless the hook returns Hide or an unhandled value.
            Select Case UserCodeCheckVisibility("ResourceGroup_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Detail : Return True
                        Case ViewModes.EditInline, ViewModes.EditPopup : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "VSEditor (tblResourceCategory)"

#Region "ResourceGroup_ResourceCategoryDsc"
    ''' <summary>
    ''' The attribute files this under tblResourceCategory, but the value is read from
    ''' ResourceGroup_ResourceGroupLK's ResourceCategoryDsc. It therefore depends on the group
    ''' lookup being loaded.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceCategoryDsc Value)"
            ' With no group lookup the description is Nothing, which the Detail test below treats
            ' as empty.
            Dim vm = ResourceGroup_ResourceGroupLK
            If vm Is Nothing Then Return Nothing
            Return vm.ResourceCategoryDsc
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceGroup_ResourceCategoryDsc", value) Then
                ' The fallback text "Resource Category" is the same as the fallback for
                ' ResourceGroup_ResourceCategory_Label. Only the language key and hook key tell
                ' the two apart.
                value = XperiosLanguage.GetLanguageString("ResourceCategoryDsc", "Resource Category")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategoryDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Detail hides the category description when it is Nothing or empty. Edit
                        ' modes and other modes still show it.
                        Case ViewModes.Detail : If ResourceGroup_ResourceCategoryDsc = "" Then Return False Else Return True
                        Case ViewModes.EditInline, ViewModes.EditPopup : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#End Region

End Class
