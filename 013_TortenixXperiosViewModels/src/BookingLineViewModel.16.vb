' Serves read-only values from a booking line's resource group lookup
' (ResourceGroup_ResourceGroupLK) and service type lookup (ServiceType_ServiceTypeLK) to the view,
' each with a caption and a show/hide flag. Value getters read a lookup. Label getters ask
' UserGetLabelDsc before falling back to XperiosLanguage. Visibility getters ask
' UserCodeCheckVisibility before falling back to ViewMode rules. Several visibility getters call
' the matching value getter in View mode, so changing what a value getter returns for a missing
' lookup or in design mode also changes whether that field shows. None of these getters assigns a
' field, and each recomputes its result whenever it is read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class BookingLineViewModel

    ''' <summary>
    ''' These are read-only fields of the booking line's resource group and service type. Values
    ''' come through ResourceGroup_ResourceGroupLK or ServiceType_ServiceTypeLK. Most fields also
    ''' have a _Label and a _Visible member, and the service type category also has _Formatted.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Visible As Boolean
        Get
            ' All _Visible getters in this class share this rule. An explicit Hide or Show from
            ' UserCodeCheckVisibility wins in every view mode, and only Notspecified falls through
            ' to the per-mode defaults. The key passed is the property name without the _Visible
            ' suffix.
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceGroupDsc")
                ' Hide returns at once, before ViewMode or the value getter is read. A field
                ' hidden by a user rule therefore never touches its lookup through this getter.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                ' Show also returns without reading the value. A field forced visible shows in
                ' View mode even when its description is blank or the lookup is missing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Only this branch consults ViewMode, so the per-mode rules below apply only when
                ' no user rule has decided the outcome.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Per-mode defaults when no user rule applies. New, Modify, Search and any
                    ' other mode always show the field. View mode may hide it, but only for fields
                    ' whose value can be empty.
                    Select Case ViewMode
                        ' View is the only mode that reads the value property. Here the value
                        ' getter's design-mode placeholder and its missing-lookup result decide
                        ' whether the field shows.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB's = on strings treats Nothing as equal to "". This test therefore
                            ' hides the description in View mode in two cases: when it is blank,
                            ' and when ResourceGroup_ResourceGroupLK is missing so the getter
                            ' returns Nothing. Every other string field in this class follows the
                            ' same rule.
                            If Me.ResourceGroup_ResourceGroupDsc = "" Then
                                ' For example, a description of "" hides the field. A description
                                ' of two spaces is not equal to "", so it stays visible.
                                Return False
                            End If
                            ' Any non-empty description, such as "Cranes", reaches this line and
                            ' shows.
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        ' Case Else catches ViewMode values other than the four named ones, so a
                        ' further mode added to ViewModeEnum shows this field unless a user rule
                        ' says otherwise.
                        Case Else
                            Return True
                    End Select
            End Select
            ' This line is reached only when UserCodeCheckVisibility returns a value other than
            ' Hide, Show or Notspecified. Such a value hides the field.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute ties this property to the ResourceCategory column of tblResourceGroup. Unlike
    ''' the string properties further down, it carries no MaxLength, because the value is a Guid.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceCategory")>
    Public ReadOnly Property ResourceGroup_ResourceCategory As Guid
        Get
            ' In design mode a placeholder is returned before ResourceGroup_ResourceGroupLK is
            ' read, so the designer never reads the lookup. Every value getter here keeps this
            ' order: design-mode check first, then the lookup null check, then the lookup's value.
            If Bootstrapper.IsDesignMode = True Then
                ' Guid.Parse runs on each design-time read. The literal is well formed, so this
                ' branch does not throw.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ResourceGroup_ResourceGroupLK Is Nothing Then
                ' Guid is a value type, so Nothing here yields the default Guid, not a null.
                ' Callers always get a Guid, even when the resource group lookup is missing. The
                ' matching _Visible getter has no emptiness test and shows this field in every
                ' mode.
                Return Nothing
            End If
            ' With the lookup present, whatever its ResourceCategory holds is returned as the Guid
            ' result, with no further check.
            Return Me.ResourceGroup_ResourceGroupLK.ResourceCategory
        End Get
    End Property
    ''' <summary>
    ''' Resolves the caption shown for ResourceGroup_ResourceCategory. It never reads the resource
    ''' group lookup, so the caption is available even when the lookup is missing or in design mode.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceCategory_Label As String
        Get
            ' strText starts empty and is handed to UserGetLabelDsc. When that call returns True,
            ' the getter returns strText as the call left it. Only a False result swaps it for the
            ' language string.
            Dim strText As String = ""
            If UserGetLabelDsc("ResourceGroup_ResourceCategory", strText) = False Then
                ' The user label lookup uses the prefixed key, but this fallback uses the bare
                ' column name. So ResourceGroup_LedgerCode and ServiceType_LedgerCode can carry
                ' separate user labels, yet both share the "LedgerCode" language string.
                strText = XperiosLanguage.GetLanguageString("ResourceCategory", "Resource Category")
            End If
            Return strText
        End Get
    End Property
    ''' <summary>
    ''' With no user rule, no branch here reads the value. The field therefore shows in every
    ''' ViewMode, and only a Hide from UserCodeCheckVisibility, or an unrecognised result, removes
    ''' it.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceCategory_Visible As Boolean
        Get
            ' The key is the same one the label getter passes to UserGetLabelDsc, so one name
            ' identifies this field to both user hooks.
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' ResourceCategory is a non-nullable Guid, so View mode shows it even
                            ' when the resource group lookup is missing.
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' As in the first _Visible getter, this line is reached only when
            ' UserCodeCheckVisibility returns something outside the three handled values.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Reads VATCode from the same resource group lookup as ResourceCategory. When that lookup is
    ''' missing, the caller receives the default Guid rather than a null, so it cannot tell from
    ''' this value alone whether a group was found.
    ''' </summary>
    <VSEditor("tblResourceGroup", "VATCode")>
    Public ReadOnly Property ResourceGroup_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ResourceGroup_ResourceGroupLK Is Nothing Then
                Return Nothing
            End If
            Return Me.ResourceGroup_ResourceGroupLK.VATCode
        End Get
    End Property
    ''' <summary>
    ''' The fallback passes "VATCode" as both the key and the text. Its neighbours pass spaced text
    ''' such as "Ledger Code".
    ''' </summary>
    Public ReadOnly Property ResourceGroup_VATCode_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc("ResourceGroup_VATCode", strText) = False Then
                strText = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return strText
        End Get
    End Property
    ''' <summary>
    ''' Like ResourceCategory, VATCode is a non-nullable Guid. View mode has no emptiness test for
    ''' it and shows it in every mode unless a user rule hides it.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' ResourceGroup_LedgerCode and ServiceType_LedgerCode each come from their own lookup. These
    ''' getters never compare or combine them, so the two can differ on the same booking line.
    ''' </summary>
    <VSEditor("tblResourceGroup", "LedgerCode")>
    Public ReadOnly Property ResourceGroup_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ResourceGroup_ResourceGroupLK Is Nothing Then
                Return Nothing
            End If
            ' A missing resource group lookup has already returned the default Guid above, so the
            ' lookup is dereferenced here only when it exists.
            Return Me.ResourceGroup_ResourceGroupLK.LedgerCode
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_LedgerCode_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc("ResourceGroup_LedgerCode", strText) = False Then
                strText = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return strText
        End Get
    End Property
    ''' <summary>
    ''' View mode shows this Guid field without a value test, the same as VATCode, so a missing
    ''' lookup still leaves the ledger code visible with its default value.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' This getter has three outcomes: the non-null placeholder in design mode, Nothing when the
    ''' resource group lookup is missing, and otherwise the lookup's ActivityRate.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ActivityRate")>
    Public ReadOnly Property ResourceGroup_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns a concrete Guid rather than Nothing, so the activity rate is
                ' shown in design-time View mode.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ResourceGroup_ResourceGroupLK Is Nothing Then
                ' ActivityRate is Guid?, so this Nothing stays a real null.
                ' ResourceGroup_ActivityRate_Visible relies on that to hide the field in View
                ' mode.
                Return Nothing
            End If
            ' The lookup's ActivityRate passes through unchanged. If it is null,
            ' ResourceGroup_ActivityRate_Visible treats it the same as a missing lookup.
            Return Me.ResourceGroup_ResourceGroupLK.ActivityRate
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ActivityRate_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc("ResourceGroup_ActivityRate", strText) = False Then
                strText = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return strText
        End Get
    End Property
    ''' <summary>
    ''' This is the first resource group field whose View-mode visibility depends on its value. The
    ''' difference from the Guid fields above comes from the nullable return type.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' This parses as (x Is Nothing) = True. It hides the field in View
                            ' mode both when the rate is unset and when the resource group lookup
                            ' is missing.
                            If Me.ResourceGroup_ActivityRate Is Nothing = True Then
                                ' Example: in View mode with no user rule and a group whose
                                ' ActivityRate is null, this returns False. Give the group a rate,
                                ' and the same read reaches Return True below.
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' This Boolean flag returns False both in design mode and when the lookup is missing. Only a
    ''' present lookup can make it True.
    ''' </summary>
    <VSEditor("tblResourceGroup", "OfferForHire")>
    Public ReadOnly Property ResourceGroup_OfferForHire As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            If Me.ResourceGroup_ResourceGroupLK Is Nothing Then
                ' A missing lookup returns False, the same as a group that is really not offered
                ' for hire. This property alone cannot tell the two apart. OfferForSale below
                ' behaves the same way.
                Return False
            End If
            Return Me.ResourceGroup_ResourceGroupLK.OfferForHire
        End Get
    End Property
    ''' <summary>
    ''' The key "OfferForHire" and the text "Offer For Hire" are used only when UserGetLabelDsc
    ''' reports no user label for "ResourceGroup_OfferForHire".
    ''' </summary>
    Public ReadOnly Property ResourceGroup_OfferForHire_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc("ResourceGroup_OfferForHire", strText) = False Then
                strText = XperiosLanguage.GetLanguageString("OfferForHire", "Offer For Hire")
            End If
            Return strText
        End Get
    End Property
    ''' <summary>
    ''' A Boolean always has a value, so View mode has no emptiness test. A group not offered for
    ''' hire shows the field with False instead of hiding it.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_OfferForHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_OfferForHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Hire and sale are separate flags read from the same lookup. These getters do not relate
    ''' them, so any combination of True and False passes through as stored.
    ''' </summary>
    <VSEditor("tblResourceGroup", "OfferForSale")>
    Public ReadOnly Property ResourceGroup_OfferForSale As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            If Me.ResourceGroup_ResourceGroupLK Is Nothing Then
                Return False
            End If
            Return Me.ResourceGroup_ResourceGroupLK.OfferForSale
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_OfferForSale_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc("ResourceGroup_OfferForSale", strText) = False Then
                strText = XperiosLanguage.GetLanguageString("OfferForSale", "Offer For Sale")
            End If
            Return strText
        End Get
    End Property
    ''' <summary>
    ''' Like OfferForHire, the sale flag shows in View mode whether it is True or False, unless a
    ''' user rule hides it.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_OfferForSale_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_OfferForSale")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A nullable Guid like ActivityRate. The design-mode placeholder is non-null, which keeps the
    ''' field visible in design-time View mode.
    ''' </summary>
    <VSEditor("tblResourceGroup", "AdditionalInformationForm")>
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ResourceGroup_ResourceGroupLK Is Nothing Then
                Return Nothing
            End If
            ' A form reference of null on the lookup is returned as null and hides the field in
            ' View mode through the matching _Visible getter.
            Return Me.ResourceGroup_ResourceGroupLK.AdditionalInformationForm
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc("ResourceGroup_AdditionalInformationForm", strText) = False Then
                strText = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return strText
        End Get
    End Property
    ''' <summary>
    ''' The View-mode branch below calls ResourceGroup_AdditionalInformationForm, so a read of this
    ''' flag also runs that getter's design-mode and lookup checks.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The form is Guid?, so View mode hides it both when no form is set
                            ' and when the resource group lookup is missing.
                            If Me.ResourceGroup_AdditionalInformationForm Is Nothing = True Then
                                ' Example: a group with no additional information form, viewed
                                ' with no user rule, returns False here. In New, Modify or Search
                                ' mode the same group shows the field.
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The Archive label and visibility getters read no value property and no lookup, so their
    ''' results do not depend on whether the resource group lookup is present.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Archive_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc("ResourceGroup_Archive", strText) = False Then
                strText = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strText
        End Get
    End Property
    ''' <summary>
    ''' With no user rule, every ViewMode branch returns True for Archive. Only a Hide from
    ''' UserCodeCheckVisibility, or an unrecognised result, hides it.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute names tblResourceCategory, but the value is read from the resource group
    ''' lookup. The category description therefore reaches the booking line through its resource
    ''' group, with MaxLength 100.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The placeholder is not empty, so the View-mode rule in the matching _Visible
                ' getter shows this field in design mode.
                Return "(ResourceCategoryDsc Value)"
            End If
            If Me.ResourceGroup_ResourceGroupLK Is Nothing Then
                ' ResourceGroup_ResourceCategoryDsc_Visible treats this Nothing like "" and hides
                ' the field in View mode.
                Return Nothing
            End If
            ' With a lookup present, its ResourceCategoryDsc is returned even when empty. The
            ' matching _Visible getter then hides an empty value in View mode, just as it does
            ' Nothing.
            Return Me.ResourceGroup_ResourceGroupLK.ResourceCategoryDsc
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc("ResourceGroup_ResourceCategoryDsc", strText) = False Then
                ' The default text matches ResourceGroup_ResourceCategory_Label, but the key
                ' differs ("ResourceCategoryDsc" against "ResourceCategory"). The two labels can
                ' therefore be translated differently.
                strText = XperiosLanguage.GetLanguageString("ResourceCategoryDsc", "Resource Category")
            End If
            Return strText
        End Get
    End Property
    ''' <summary>
    ''' The View-mode test reads ResourceGroup_ResourceCategoryDsc, so the design-mode placeholder,
    ''' a missing lookup and an empty description each decide visibility through that getter.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: a category description of "" or a missing lookup gives
                            ' False in View mode. A description such as "Vehicles" gives True.
                            If Me.ResourceGroup_ResourceCategoryDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Also taken from tblResourceCategory through the resource group lookup. The attribute gives
    ''' this column a MaxLength of 1.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryType As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ResourceCategoryType Value)"
            End If
            If Me.ResourceGroup_ResourceGroupLK Is Nothing Then
                Return Nothing
            End If
            ' The stored type string is returned unchanged. No check here limits it to one
            ' character.
            Return Me.ResourceGroup_ResourceGroupLK.ResourceCategoryType
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc("ResourceGroup_ResourceCategoryType", strText) = False Then
                strText = XperiosLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
            End If
            Return strText
        End Get
    End Property
    ''' <summary>
    ''' Like the description above, this field can be hidden in View mode, because its string value
    ''' may be empty or Nothing.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategoryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: a type of "" or a missing lookup hides the field in View
                            ' mode. Any single character, such as "A", shows it.
                            If Me.ResourceGroup_ResourceCategoryType = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' From here on, values come from ServiceType_ServiceTypeLK and the resource group lookup plays
    ''' no part. One lookup can be missing while the other's fields still show and carry values.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ServiceTypeDsc Value)"
            End If
            ' A missing service type lookup returns Nothing. ServiceType_ServiceTypeDsc_Visible
            ' treats that as "" and hides the field in View mode.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If
            Return Me.ServiceType_ServiceTypeLK.ServiceTypeDsc
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim strText As String = ""
            ' The fallback text is "Service Type", without "Dsc", while the language key keeps the
            ' Dsc suffix.
            If UserGetLabelDsc("ServiceType_ServiceTypeDsc", strText) = False Then
                strText = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return strText
        End Get
    End Property
    ''' <summary>
    ''' In View mode this getter reads ServiceType_ServiceTypeDsc, so the outcome rests on the
    ''' service type lookup alone.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: a service type described as "Guided tour" shows in View
                            ' mode. An empty description or no service type lookup hides it.
                            If Me.ServiceType_ServiceTypeDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The title is a separate column from the description, with the same MaxLength of 100, and is
    ''' read from the same service type lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeTitle As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ServiceTypeTitle Value)"
            End If
            If Me.ServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If
            Return Me.ServiceType_ServiceTypeLK.ServiceTypeTitle
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeTitle_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeTitle", strText) = False Then
                strText = XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            End If
            Return strText
        End Get
    End Property
    ''' <summary>
    ''' Title visibility is decided by the title alone. A service type with a description but an
    ''' empty title still hides the title field in View mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: a title of "" hides the field in View mode while
                            ' ServiceType_ServiceTypeDsc may still show, because each _Visible
                            ' getter tests only its own value.
                            If Me.ServiceType_ServiceTypeTitle = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The subtitle follows the same pattern as the title: the design placeholder, Nothing on a
    ''' missing lookup, otherwise the lookup's value.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ServiceTypeSubTitle Value)"
            End If
            If Me.ServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If
            Return Me.ServiceType_ServiceTypeLK.ServiceTypeSubTitle
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeSubTitle", strText) = False Then
                strText = XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            End If
            Return strText
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeSubTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: a service type with a title but no subtitle shows the title
                            ' and hides the subtitle in View mode, with no user rule in play.
                            If Me.ServiceType_ServiceTypeSubTitle = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' This is the only Byte value here. Its raw number is returned, and display text comes from
    ''' ServiceType_ServiceTypeCategory_Formatted.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode uses category 1, so the designer shows the enum text for key 1
                ' through ServiceType_ServiceTypeCategory_Formatted.
                Return 1
            End If
            If Me.ServiceType_ServiceTypeLK Is Nothing Then
                ' Nothing for a Byte yields 0. When the service type lookup is missing, the
                ' category reads as 0, and ServiceType_ServiceTypeCategory_Formatted looks up the
                ' enum entry for key 0.
                Return Nothing
            End If
            ' The lookup's category is returned as the Byte result. Mapping it to text happens
            ' only in the _Formatted getter.
            Return Me.ServiceType_ServiceTypeLK.ServiceTypeCategory
        End Get
    End Property
    ''' <summary>
    ''' Example: with no user formatting and a category of 2, the Byte 2 is cast to
    ''' ServiceTypeCategoryEnum, and the enum entry with that key supplies the returned text. A user
    ''' formatter that returns True replaces this path entirely.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            Dim strText As String = ""
            ' When UserGetFormattedValue returns True, strText is returned as that call left it.
            ' Otherwise the enum display text is returned directly and strText is not used.
            If UserGetFormattedValue("ServiceType_ServiceTypeCategory", strText) = False Then
                ' The stored Byte is cast to ServiceTypeCategoryEnum and matched on Key. Sorting
                ' by display text first only matters when more than one entry shares that key;
                ' then the one whose text sorts first wins.
                Return CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum).OrderBy(Function(x) x.Value).FirstOrDefault(Function(x) x.Key = CType(Me.ServiceType_ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)).Value
            End If
            Return strText
        End Get
    End Property
    ''' <summary>
    ''' This caption is shared in meaning by the raw category and its formatted text, since neither
    ''' has a label getter of its own here.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeCategory", strText) = False Then
                strText = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return strText
        End Get
    End Property
    ''' <summary>
    ''' The View-mode branch returns True without reading the category, so neither the Byte value
    ''' nor its formatted text affects visibility.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' There is no emptiness test here, because a Byte always holds a
                            ' value, 0 included.
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A long text column, with MaxLength 10000, read from the service type lookup like the shorter
    ''' strings above.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ServiceTypeFullDsc Value)"
            End If
            If Me.ServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If
            Return Me.ServiceType_ServiceTypeLK.ServiceTypeFullDsc
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", strText) = False Then
                strText = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            End If
            Return strText
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: a service type with no full description hides this field in
                            ' View mode, even when its short description and title show.
                            If Me.ServiceType_ServiceTypeFullDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Read from the service type lookup, independent of ResourceGroup_LedgerCode. A missing
    ''' service type lookup gives the default Guid here, whatever the resource group holds.
    ''' </summary>
    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property ServiceType_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If
            Return Me.ServiceType_ServiceTypeLK.LedgerCode
        End Get
    End Property
    Public ReadOnly Property ServiceType_LedgerCode_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc("ServiceType_LedgerCode", strText) = False Then
                strText = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return strText
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows the same rule as ResourceGroup_LedgerCode_Visible, but the two keys
    ''' passed to UserCodeCheckVisibility differ, so a user rule can hide one and keep the other.
    ''' </summary>
    Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' ServiceType_LedgerCode is a non-nullable Guid, so View mode shows it
                            ' even without a service type lookup.
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Department is nullable. Design mode returns a non-null placeholder, so the field shows in
    ''' design-time View mode. Outside design mode, a missing lookup returns Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If
            Return Me.ServiceType_ServiceTypeLK.Department
        End Get
    End Property
    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc("ServiceType_Department", strText) = False Then
                strText = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return strText
        End Get
    End Property
    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Department is Guid?. In View mode this hides the field when the
                            ' department is unset and when the service type lookup is missing.
                            If Me.ServiceType_Department Is Nothing = True Then
                                ' Example: a service type with no department, viewed with no user
                                ' rule, returns False. In Modify mode the same record shows the
                                ' empty field, so a department can be chosen.
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The URL is handled as a plain string of up to 200 characters per the attribute. Nothing here
    ''' checks its form.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(TermsAndConditionsURL Value)"
            End If
            If Me.ServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If
            Return Me.ServiceType_ServiceTypeLK.TermsAndConditionsURL
        End Get
    End Property
    ''' <summary>
    ''' The language key keeps the "URL" suffix, and the fallback text is "Terms And Conditions
    ''' URL".
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc("ServiceType_TermsAndConditionsURL", strText) = False Then
                strText = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return strText
        End Get
    End Property
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The View-mode branch reads ServiceType_TermsAndConditionsURL, so a read
                        ' of this flag runs that getter's design-mode and lookup checks first.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A blank URL and a missing service type lookup both compare equal to
                            ' "" here, so either one hides the field in View mode.
                            If Me.ServiceType_TermsAndConditionsURL = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.New
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Modify
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Long terms text with MaxLength 10000, read from the service type lookup. The design
    ''' placeholder is returned first, and Nothing when the lookup is missing.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_TermsAndConditions As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(TermsAndConditions Value)"
            End If
            If Me.ServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If
            Return Me.ServiceType_ServiceTypeLK.TermsAndConditions
        End Get
    End Property
    ''' <summary>
    ''' The caption for the terms text. As with every label here, a True from UserGetLabelDsc
    ''' returns the user's text, and only a False falls back to the "TermsAndConditions" language
    ''' string.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc("ServiceType_TermsAndConditions", strText) = False Then
                strText = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If
            Return strText
        End Get
    End Property


End Class
