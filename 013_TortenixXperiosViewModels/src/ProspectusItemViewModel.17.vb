' Supplies read-only display data for a prospectus list item. The values come from three lookup
' objects (Prospectus_ProspectusLK, ResourceGroup_ResourceGroupLK and ServiceType_ServiceTypeLK)
' through null-conditional access, so a missing lookup yields Nothing converted to the property's
' declared type. Fields are grouped as a value property, a _Label property and a _Visible
' property, and the label and visibility checks share the same key string. A label prefers a
' user-defined caption from UserGetLabelDsc and otherwise falls back to a localized string.
' Visibility first asks UserCodeCheckVisibility and applies its own rule only on Notspecified; in
' Detail view that rule hides some fields whose value is empty or Nothing.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class ProspectusItemViewModel

    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

    Public ReadOnly Property Prospectus_ProspectusDsc_Visible As Boolean
        Get
            ' The user-code check takes precedence over everything else. Hide and Show are
            ' returned directly regardless of view mode or value, so a customization can force a
            ' field to show even when its description is empty.
            Select Case Me.UserCodeCheckVisibility("Prospectus_ProspectusDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Notspecified falls through to the built-in rule. In Detail view an empty
                ' description hides the field, and in every other mode the field is shown whatever
                ' its value.
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.Detail Then
                        ' VB's = operator treats Nothing and "" as equal. The field is therefore
                        ' hidden both when the description is blank and when it is Nothing, for
                        ' example when no prospectus lookup is loaded.
                        If Prospectus_ProspectusDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
                ' Any enum value other than the three handled above hides the field. A visibility
                ' state added later defaults to hidden in this property until it gets its own
                ' case.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblProspectus", "Assignable")>
    Public ReadOnly Property Prospectus_Assignable() As Boolean
        Get
            ' In design mode, Nothing converts to False for a Boolean property. The designer
            ' therefore shows an unchecked value without touching the lookup.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' If Prospectus_ProspectusLK is Nothing, the null-conditional yields Nothing, which
            ' becomes False on return. Callers cannot tell a missing lookup from a stored False.
            Return Prospectus_ProspectusLK?.Assignable
        End Get
    End Property

    Public ReadOnly Property Prospectus_Assignable_Label() As String
        Get
            Dim lbl As String = ""
            ' UserGetLabelDsc fills lbl by reference and reports whether a user-defined label
            ' exists for this key. Only when it returns False is the localized "Assignable" string
            ' used, with the English text passed as the second argument.
            If Not (UserGetLabelDsc("Prospectus_Assignable", lbl)) Then Return XperiosLanguage.GetLanguageString("Assignable", "Assignable")
            ' A user label is returned even if it is an empty string, because only the Boolean
            ' result of UserGetLabelDsc decides whether the fallback is used.
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Prospectus_Assignable_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Prospectus_Assignable")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' For this Boolean field the Detail branch adds no condition. Notspecified
                ' therefore shows the field in every mode, including when the value is False or
                ' the lookup is missing.
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.Detail Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblProspectus", "BusinessType")>
    Public ReadOnly Property Prospectus_BusinessType() As Guid
        Get
            ' Nothing converts to Guid.Empty for a non-nullable Guid, so design mode yields an
            ' empty identifier rather than a null.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' The property type is Guid, not Guid?, so a missing lookup or a null value arrives as
            ' Guid.Empty. That is why the visibility rule for this field has no Is Nothing test.
            Return Prospectus_ProspectusLK?.BusinessType
        End Get
    End Property

    Public ReadOnly Property Prospectus_BusinessType_Label() As String
        Get
            Dim lbl As String = ""
            If Not (UserGetLabelDsc("Prospectus_BusinessType", lbl)) Then Return XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Prospectus_BusinessType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Prospectus_BusinessType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' There is no Detail-mode emptiness test here, so a BusinessType equal to
                    ' Guid.Empty is still shown when Notspecified.
                    If Me.ViewMode = ModeEnum.Detail Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblProspectus", "SchoolType")>
    Public ReadOnly Property Prospectus_SchoolType() As Guid?
        Get
            ' Design mode returns a fixed parsed Guid rather than Nothing. The Is Nothing check in
            ' Prospectus_SchoolType_Visible therefore treats the field as populated in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Guid? keeps Nothing distinct from a real identifier. Both a missing prospectus
            ' lookup and an unset school type come through as Nothing.
            Return Prospectus_ProspectusLK?.SchoolType
        End Get
    End Property

    Public ReadOnly Property Prospectus_SchoolType_Label() As String
        Get
            Dim lbl As String = ""
            If Not (UserGetLabelDsc("Prospectus_SchoolType", lbl)) Then Return XperiosLanguage.GetLanguageString("SchoolType", "School Type")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Prospectus_SchoolType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Prospectus_SchoolType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.Detail Then
                        ' For example, in Detail view with no prospectus lookup loaded,
                        ' Prospectus_SchoolType is Nothing and the field is hidden. In any other
                        ' view mode the same Nothing value is still shown.
                        If Prospectus_SchoolType Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblProspectus", "SchoolCategory")>
    Public ReadOnly Property Prospectus_SchoolCategory() As Guid?
        Get
            ' Uses the same design-mode placeholder as SchoolType, so the nullable check below
            ' never hides the field in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' This is the same nullable pattern as SchoolType. A Nothing result here drives the
            ' Detail-mode hiding in Prospectus_SchoolCategory_Visible.
            Return Prospectus_ProspectusLK?.SchoolCategory
        End Get
    End Property

    Public ReadOnly Property Prospectus_SchoolCategory_Label() As String
        Get
            Dim lbl As String = ""
            If Not (UserGetLabelDsc("Prospectus_SchoolCategory", lbl)) Then Return XperiosLanguage.GetLanguageString("SchoolCategory", "School Category")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Prospectus_SchoolCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Prospectus_SchoolCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.Detail Then
                        ' The field is hidden only when both conditions hold: the view is Detail
                        ' and the category is Nothing. A non-null category is always shown when
                        ' Notspecified.
                        If Prospectus_SchoolCategory Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Prospectus_Archive_Label() As String
        Get
            Dim lbl As String = ""
            ' Looked up under the key Prospectus_Archive but localized with the shared "Archive"
            ' resource. It and ResourceGroup_Archive_Label show the same fallback text unless a
            ' user label is set for either key.
            If Not (UserGetLabelDsc("Prospectus_Archive", lbl)) Then Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Prospectus_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Prospectus_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Archive has no value test, so Notspecified shows it in every view mode.
                    If Me.ViewMode = ModeEnum.Detail Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc() As String
        Get
            ' The design-mode placeholder is non-empty. ResourceGroup_ResourceGroupDsc_Visible
            ' therefore keeps the field visible in the designer even when ViewMode is Detail.
            If Bootstrapper.IsDesignMode Then Return "(ResourceGroupDsc Value)"
            ' Returns Nothing when ResourceGroup_ResourceGroupLK is not set. The visibility rule
            ' treats that the same as an empty description.
            Return ResourceGroup_ResourceGroupLK?.ResourceGroupDsc
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Label() As String
        Get
            Dim lbl As String = ""
            If Not (UserGetLabelDsc("ResourceGroup_ResourceGroupDsc", lbl)) Then Return XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroup_ResourceGroupDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.Detail Then
                        ' Worked case: with ViewMode Detail and ResourceGroupDsc "", the getter
                        ' returns False. With a mode other than Detail and the same value, it
                        ' skips this test and returns True.
                        If ResourceGroup_ResourceGroupDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblResourceGroup", "ResourceCategory")>
    Public ReadOnly Property ResourceGroup_ResourceCategory() As Guid
        Get
            ' Design mode yields Guid.Empty here, matching what a missing lookup produces at run
            ' time.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' Non-nullable Guid again, so a missing ResourceGroup lookup yields Guid.Empty rather
            ' than Nothing.
            Return ResourceGroup_ResourceGroupLK?.ResourceCategory
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceCategory_Label() As String
        Get
            Dim lbl As String = ""
            If Not (UserGetLabelDsc("ResourceGroup_ResourceCategory", lbl)) Then Return XperiosLanguage.GetLanguageString("ResourceCategory", "Resource Category")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroup_ResourceCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Notspecified shows ResourceCategory in every mode, with no test for
                    ' Guid.Empty.
                    If Me.ViewMode = ModeEnum.Detail Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblResourceGroup", "VATCode")>
    Public ReadOnly Property ResourceGroup_VATCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' A missing lookup or null VATCode arrives as Guid.Empty, which the visibility rule
            ' for this field does not check.
            Return ResourceGroup_ResourceGroupLK?.VATCode
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_VATCode_Label() As String
        Get
            Dim lbl As String = ""
            If Not (UserGetLabelDsc("ResourceGroup_VATCode", lbl)) Then Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_VATCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroup_VATCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As with the other non-nullable Guid fields, the Detail branch leaves
                    ' visibility at True.
                    If Me.ViewMode = ModeEnum.Detail Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblResourceGroup", "LedgerCode")>
    Public ReadOnly Property ResourceGroup_LedgerCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' Follows the VATCode pattern: Guid.Empty stands for both an unset ledger code and a
            ' missing lookup.
            Return ResourceGroup_ResourceGroupLK?.LedgerCode
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_LedgerCode_Label() As String
        Get
            Dim lbl As String = ""
            If Not (UserGetLabelDsc("ResourceGroup_LedgerCode", lbl)) Then Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_LedgerCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroup_LedgerCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' LedgerCode is shown whenever Notspecified, even when it equals Guid.Empty.
                    If Me.ViewMode = ModeEnum.Detail Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblResourceGroup", "ActivityRate")>
    Public ReadOnly Property ResourceGroup_ActivityRate() As Guid?
        Get
            ' The non-null placeholder keeps ResourceGroup_ActivityRate_Visible from hiding the
            ' field in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Declared Guid?, so Nothing survives the null-conditional and lets the visibility
            ' rule tell an unset rate from a real one.
            Return ResourceGroup_ResourceGroupLK?.ActivityRate
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ActivityRate_Label() As String
        Get
            Dim lbl As String = ""
            If Not (UserGetLabelDsc("ResourceGroup_ActivityRate", lbl)) Then Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ActivityRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroup_ActivityRate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.Detail Then
                        ' Among the Guid fields, only those declared Guid? get an Is Nothing test.
                        ' A Nothing activity rate is hidden in Detail view only.
                        If ResourceGroup_ActivityRate Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblResourceGroup", "OfferForHire")>
    Public ReadOnly Property ResourceGroup_OfferForHire() As Boolean
        Get
            ' Nothing converts to False for Boolean, so the designer shows the option unchecked.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' A missing resource group lookup yields False, which is the same result as a group
            ' that is not offered for hire.
            Return ResourceGroup_ResourceGroupLK?.OfferForHire
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_OfferForHire_Label() As String
        Get
            Dim lbl As String = ""
            If Not (UserGetLabelDsc("ResourceGroup_OfferForHire", lbl)) Then Return XperiosLanguage.GetLanguageString("OfferForHire", "Offer For Hire")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_OfferForHire_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroup_OfferForHire")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Boolean fields have no emptiness concept here, so Notspecified shows the
                    ' field in all modes.
                    If Me.ViewMode = ModeEnum.Detail Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblResourceGroup", "OfferForSale")>
    Public ReadOnly Property ResourceGroup_OfferForSale() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' Behaves like OfferForHire: no lookup and a stored False both return False.
            Return ResourceGroup_ResourceGroupLK?.OfferForSale
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_OfferForSale_Label() As String
        Get
            Dim lbl As String = ""
            If Not (UserGetLabelDsc("ResourceGroup_OfferForSale", lbl)) Then Return XperiosLanguage.GetLanguageString("OfferForSale", "Offer For Sale")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_OfferForSale_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroup_OfferForSale")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Shown in every mode when Notspecified, regardless of the stored flag.
                    If Me.ViewMode = ModeEnum.Detail Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblResourceGroup", "AdditionalInformationForm")>
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm() As Guid?
        Get
            ' Design mode returns a non-null placeholder so the Detail check below keeps the field
            ' visible in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing is returned when the group has no form or no group lookup is loaded. Both
            ' cases hide the field in Detail view.
            Return ResourceGroup_ResourceGroupLK?.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Label() As String
        Get
            Dim lbl As String = ""
            If Not (UserGetLabelDsc("ResourceGroup_AdditionalInformationForm", lbl)) Then Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroup_AdditionalInformationForm")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.Detail Then
                        ' Worked case: with ViewMode Detail and a group that has no additional
                        ' form, the getter returns False. With a form set, it returns True.
                        If ResourceGroup_AdditionalInformationForm Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_Archive_Label() As String
        Get
            Dim lbl As String = ""
            ' Uses key ResourceGroup_Archive for the user label, independent of the
            ' Prospectus_Archive key, while sharing the "Archive" localized resource.
            If Not (UserGetLabelDsc("ResourceGroup_Archive", lbl)) Then Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroup_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Archive visibility for the resource group has no value condition, so
                    ' Notspecified returns True in every mode.
                    If Me.ViewMode = ModeEnum.Detail Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc() As String
        Get
            ' The non-empty placeholder keeps the field visible in the designer under the
            ' Detail-mode empty check.
            If Bootstrapper.IsDesignMode Then Return "(ResourceCategoryDsc Value)"
            ' The category description is read from the resource group lookup, not from a separate
            ' category object, so it is Nothing whenever ResourceGroup_ResourceGroupLK is not set.
            Return ResourceGroup_ResourceGroupLK?.ResourceCategoryDsc
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Label() As String
        Get
            Dim lbl As String = ""
            If Not (UserGetLabelDsc("ResourceGroup_ResourceCategoryDsc", lbl)) Then Return XperiosLanguage.GetLanguageString("ResourceCategoryDsc", "Resource Category")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroup_ResourceCategoryDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.Detail Then
                        ' Nothing and "" both match here because of VB string equality. A group
                        ' without a loaded lookup hides this field in Detail view.
                        If ResourceGroup_ResourceCategoryDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryType() As String
        Get
            ' Returns placeholder text instead of reading the lookup, so the Detail-mode empty
            ' check keeps the field visible while designing.
            If Bootstrapper.IsDesignMode Then Return "(ResourceCategoryType Value)"
            ' Also sourced from the resource group lookup. It returns Nothing when that lookup is
            ' absent.
            Return ResourceGroup_ResourceGroupLK?.ResourceCategoryType
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Label() As String
        Get
            Dim lbl As String = ""
            If Not (UserGetLabelDsc("ResourceGroup_ResourceCategoryType", lbl)) Then Return XperiosLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroup_ResourceCategoryType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.Detail Then
                        ' For example, in Detail view with ResourceCategoryType Nothing or "", the
                        ' getter returns False. In other modes the field stays visible.
                        If ResourceGroup_ResourceCategoryType = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc() As String
        Get
            ' The design-mode placeholder keeps ServiceType_ServiceTypeDsc_Visible from hiding the
            ' field in the designer.
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
            ' Returns Nothing when ServiceType_ServiceTypeLK is not set.
            Return ServiceType_ServiceTypeLK?.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label() As String
        Get
            Dim lbl As String = ""
            If Not (UserGetLabelDsc("ServiceType_ServiceTypeDsc", lbl)) Then Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.Detail Then
                        ' With a missing service type lookup, the description is Nothing, which
                        ' equals "" here. The field is therefore hidden in Detail view.
                        If ServiceType_ServiceTypeDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeTitle() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeTitle Value)"
            ' Same null-conditional pattern: no service type lookup yields Nothing for the title.
            Return ServiceType_ServiceTypeLK?.ServiceTypeTitle
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeTitle_Label() As String
        Get
            Dim lbl As String = ""
            If Not (UserGetLabelDsc("ServiceType_ServiceTypeTitle", lbl)) Then Return XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeTitle_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ServiceTypeTitle")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.Detail Then
                        ' The title is hidden in Detail view when it is blank or Nothing. Outside
                        ' Detail view it is always shown when Notspecified.
                        If ServiceType_ServiceTypeTitle = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeSubTitle Value)"
            ' No lookup yields Nothing, which the subtitle visibility rule treats as empty.
            Return ServiceType_ServiceTypeLK?.ServiceTypeSubTitle
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Label() As String
        Get
            Dim lbl As String = ""
            If Not (UserGetLabelDsc("ServiceType_ServiceTypeSubTitle", lbl)) Then Return XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            Return lbl
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ServiceTypeSubTitle")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModeEnum.Detail Then
                        ' Follows the same Detail-only emptiness rule as the description and title
                        ' above.
                        If ServiceType_ServiceTypeSubTitle = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory() As Byte
        Get
            ' Design mode returns 1 rather than the 0 a missing lookup would produce.
            If Bootstrapper.IsDesignMode Then Return 1
            ' If ServiceType_ServiceTypeLK is Nothing, the null-conditional yields Nothing, which
            ' converts to 0 for a Byte. A missing lookup is therefore indistinguishable from a
            ' stored category of 0.
            Return ServiceType_ServiceTypeLK?.ServiceTypeCategory
        End Get
    End Property


End Class
