' Exposes fields of three related records (the resource group and its category, the resource type,
' and the school) as read-only values on the request connection view model, each paired with a
' label and a visibility flag, and for two coded fields a display text. Each value getter reads
' one lookup object (ResourceGroup_ResourceGroupLK, ResourceType_ResourceTypeLK or
' SchoolID_SchoolLK) and passes one member through. It returns a fixed placeholder in design mode
' and Nothing when the lookup is absent. Label and formatted getters first let a user hook supply
' the text, then fall back to built-in text. Visibility getters ask UserCodeCheckVisibility first,
' and only when it answers Notspecified do ViewMode and the current value decide.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core
Imports simpleCore.User
Partial Public Class RequestConnectionViewModel

#Region "Reference Properties"

#Region "Reference Fields"

#Region "ResourceCategory"

    ''' <summary>
    ''' Returns False, never Nothing, both in design mode and when no resource group is loaded, so
    ''' bindings always receive a plain Boolean. The attribute pairs the property with the
    ''' tblResourceGroup table and OfferForSale column.
    ''' </summary>
    <VSEditor("tblResourceGroup", "OfferForSale")>
    Public ReadOnly Property ResourceGroup_OfferForSale() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The lookup is read once into a local, so the null test and the member read below act
            ' on the same object even if the lookup property is recomputed per call.
            Dim lk = Me.ResourceGroup_ResourceGroupLK
            If lk Is Nothing Then Return False
            Return lk.OfferForSale
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_OfferForSale_Label() As String
        Get
            Dim retVal As String = ""
            ' UserGetLabelDsc is keyed by the property name. When it returns True, whatever it
            ' left in retVal is returned unchanged, even empty text, and the language lookup is
            ' skipped.
            If UserGetLabelDsc(nameof(ResourceGroup_OfferForSale), retVal) Then Return retVal

            ' Fallback text comes from XperiosLanguage under the bare column key OfferForSale,
            ' with the readable wording as the second argument. Any other label using the same key
            ' shares that text.
            Return XperiosLanguage.GetLanguageString("OfferForSale", "Offer For Sale")
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_OfferForSale_Visible() As Boolean
        Get
            ' An explicit Hide or Show from the user hook overrides every rule below. Notspecified
            ' falls through to the view-mode rules, and any other enum value hides the field.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ResourceGroup_OfferForSale))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so without a user override this flag shows in
                    ' every view mode, Edit and Template included. No value check applies because
                    ' a Boolean can never be empty.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.formviewMode.Edit, TortenixCoreEnums.formviewMode.Template
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The type is a nullable Guid, so a missing resource group yields a real Nothing, which the
    ''' Edit-mode test in the visibility property can detect. Design mode returns a fixed parsed
    ''' Guid instead of reading the lookup.
    ''' </summary>
    <VSEditor("tblResourceGroup", "AdditionalInformationForm")>
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk = Me.ResourceGroup_ResourceGroupLK
            If lk Is Nothing Then Return Nothing
            Return lk.AdditionalInformationForm
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(nameof(ResourceGroup_AdditionalInformationForm), retVal) Then Return retVal

            ' The fallback uses the language key AdditionalInformationForm, with spaced wording as
            ' the readable text.
            Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Visible() As Boolean
        Get
            ' This getter follows the same override order as the other visibility properties: the
            ' hook result first, then ViewMode only when the hook says Notspecified.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ResourceGroup_AdditionalInformationForm))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.formviewMode.Edit
                            ' In Edit mode the field hides when the group has no form set or no
                            ' group is loaded, because both cases make the value Nothing. Template
                            ' and every other mode reach Case Else and show it.
                            If Me.ResourceGroup_AdditionalInformationForm Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The key is a literal string rather than NameOf, so a rename will not update it. Any
    ''' UserGetLabelDsc override must match this exact text.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Archive_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ResourceGroup_Archive", retVal) Then Return retVal

            ' All three Archive labels in this class use the shared language key Archive, so one
            ' translation change alters each of them.
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_Archive_Visible() As Boolean
        Get
            ' The literal key ResourceGroup_Archive must match whatever the visibility hook tests.
            ' Without an override the result is True in every view mode, since both inner branches
            ' return True.
            Select Case Me.UserCodeCheckVisibility("ResourceGroup_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.formviewMode.Edit, TortenixCoreEnums.formviewMode.Template
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Returns Nothing when no resource group is loaded. In design mode it returns a bracketed
    ''' placeholder, which is never empty text. The attribute names the tblResourceCategory table,
    ''' and MaxLength:=100 travels with it.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceCategoryDsc Value)"
            Dim lk = Me.ResourceGroup_ResourceGroupLK
            If lk Is Nothing Then Return Nothing
            Return lk.ResourceCategoryDsc
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(nameof(ResourceGroup_ResourceCategoryDsc), retVal) Then Return retVal

            ' The readable fallback is Resource Category, not Resource Category Dsc, so the
            ' default label differs from the key.
            Return XperiosLanguage.GetLanguageString("ResourceCategoryDsc", "Resource Category")
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ResourceGroup_ResourceCategoryDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.formviewMode.Edit
                            ' VB string equality treats Nothing as equal to empty text. Edit mode
                            ' therefore hides the field both when the description is blank and
                            ' when no resource group is loaded at all.
                            If Me.ResourceGroup_ResourceCategoryDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The value is a short code read straight from the lookup, with MaxLength:=1 on the attribute.
    ''' No formatted counterpart maps it to display text in this class.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryType() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceCategoryType Value)"
            Dim lk = Me.ResourceGroup_ResourceGroupLK
            If lk Is Nothing Then Return Nothing
            Return lk.ResourceCategoryType
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(nameof(ResourceGroup_ResourceCategoryType), retVal) Then Return retVal

            Return XperiosLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ResourceGroup_ResourceCategoryType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.formviewMode.Edit
                            ' The same Nothing-equals-empty comparison applies here. In Edit mode
                            ' an unset type or a missing lookup hides the field, while Template
                            ' and other modes show it.
                            If Me.ResourceGroup_ResourceCategoryType = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#End Region

#End Region

#Region "Reference Properties"

#Region "Reference Fields"

#Region "ResourceType"

    ''' <summary>
    ''' Values in this region come from ResourceType_ResourceTypeLK rather than the group lookup, so
    ''' they depend on a different related record being loaded.
    ''' </summary>
    <VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceType_ResourceTypeDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceTypeDsc Value)"
            Dim lk = Me.ResourceType_ResourceTypeLK
            If lk Is Nothing Then Return Nothing
            Return lk.ResourceTypeDsc
        End Get
    End Property
    Public ReadOnly Property ResourceType_ResourceTypeDsc_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(nameof(ResourceType_ResourceTypeDsc), retVal) Then Return retVal

            Return XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
        End Get
    End Property

    Public ReadOnly Property ResourceType_ResourceTypeDsc_Visible() As Boolean
        Get
            ' The key comes from NameOf, so it follows a rename of the value property. Hook
            ' overrides keyed by the old name would then stop matching.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ResourceType_ResourceTypeDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.formviewMode.Edit
                            ' In Edit mode the field is hidden for an empty description or when no
                            ' resource type is loaded. Both give a comparison with empty text that
                            ' is True.
                            If Me.ResourceType_ResourceTypeDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The return type is a non-nullable Guid, so Return Nothing gives the default Guid value
    ''' rather than a null. Callers cannot use Is Nothing to detect a missing resource type.
    ''' </summary>
    <VSEditor("tblResourceType", "ResourceGroup")>
    Public ReadOnly Property ResourceType_ResourceGroup() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk = Me.ResourceType_ResourceTypeLK
            If lk Is Nothing Then Return Nothing
            Return lk.ResourceGroup
        End Get
    End Property
    Public ReadOnly Property ResourceType_ResourceGroup_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(nameof(ResourceType_ResourceGroup), retVal) Then Return retVal

            ' This label reuses the language key ResourceGroup, so it shares text with any other
            ' field labelled from that key.
            Return XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
        End Get
    End Property

    Public ReadOnly Property ResourceType_ResourceGroup_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ResourceType_ResourceGroup))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Because the value can never be Nothing, there is no emptiness test. The
                        ' field shows in every view mode unless the hook hides it.
                        Case TortenixCoreEnums.formviewMode.Edit, TortenixCoreEnums.formviewMode.Template
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ResourceType_Archive_Label() As String
        Get
            Dim retVal As String = ""
            ' The literal key ResourceType_Archive is kept separate from the group and school
            ' Archive keys, so each one can be relabelled by the hook on its own.
            If UserGetLabelDsc("ResourceType_Archive", retVal) Then Return retVal

            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property ResourceType_Archive_Visible() As Boolean
        Get
            ' With no override this returns True in every view mode, since both inner branches
            ' return True. Only the hook can hide it.
            Select Case Me.UserCodeCheckVisibility("ResourceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.formviewMode.Edit, TortenixCoreEnums.formviewMode.Template
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#End Region

#End Region

#Region "Reference Properties"

#Region "Reference Fields"

#Region "SchoolID"

    ''' <summary>
    ''' Values in this region come from SchoolID_SchoolLK. This one is attributed to the tblContact
    ''' table, while the other school fields below name tblSchool. The getter returns Nothing when
    ''' no school is loaded.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property SchoolID_ContactName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Dim lk = Me.SchoolID_SchoolLK
            If lk Is Nothing Then Return Nothing
            Return lk.ContactName
        End Get
    End Property
    Public ReadOnly Property SchoolID_ContactName_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(nameof(SchoolID_ContactName), retVal) Then Return retVal

            Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
        End Get
    End Property

    Public ReadOnly Property SchoolID_ContactName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.SchoolID_ContactName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.formviewMode.Edit
                            ' In Edit mode an empty contact name, or no school loaded, hides the
                            ' field. Template and other modes show it regardless.
                            If Me.SchoolID_ContactName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A text value with MaxLength:=20 on the attribute. The design-mode placeholder is non-empty,
    ''' so the Edit-mode visibility check shows the field in the designer.
    ''' </summary>
    <VSEditor("tblSchool", "DFENumber", MaxLength:=20)>
    Public ReadOnly Property SchoolID_DFENumber() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DFENumber Value)"
            Dim lk = Me.SchoolID_SchoolLK
            If lk Is Nothing Then Return Nothing
            Return lk.DFENumber
        End Get
    End Property
    Public ReadOnly Property SchoolID_DFENumber_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(nameof(SchoolID_DFENumber), retVal) Then Return retVal

            ' The readable fallback is identical to the key, so the default label reads DFENumber
            ' with no spacing.
            Return XperiosLanguage.GetLanguageString("DFENumber", "DFENumber")
        End Get
    End Property

    Public ReadOnly Property SchoolID_DFENumber_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.SchoolID_DFENumber))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.formviewMode.Edit
                            ' In Edit mode a blank number or a missing school hides the field,
                            ' through the Nothing-equals-empty comparison.
                            If Me.SchoolID_DFENumber = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Design mode returns the code E instead of a bracketed placeholder, so the formatted property
    ''' shows a real option, Invoiced, in the designer.
    ''' </summary>
    <VSEditor("tblSchool", "BillingMethod", MaxLength:=1)>
    Public ReadOnly Property SchoolID_BillingMethod() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "E"
            Dim lk = Me.SchoolID_SchoolLK
            If lk Is Nothing Then Return Nothing
            Return lk.BillingMethod
        End Get
    End Property
    Public ReadOnly Property SchoolID_BillingMethod_Formatted() As String
        Get
            Dim retVal As String = ""
            ' UserGetFormattedValue gets the first say, in the same way UserGetLabelDsc does for
            ' labels. When it returns True, the mapping below is skipped.
            If UserGetFormattedValue(nameof(SchoolID_BillingMethod), retVal) Then Return retVal
            ' A missing school or an unset code gives empty display text before any code matching
            ' happens.
            If Me.SchoolID_BillingMethod Is Nothing Then Return ""
            Select Case Me.SchoolID_BillingMethod
                Case "E"
                    Return "Invoiced"
                Case "I"
                    Return "Internal"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolID_BillingMethod_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(nameof(SchoolID_BillingMethod), retVal) Then Return retVal

            Return XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
        End Get
    End Property

    Public ReadOnly Property SchoolID_BillingMethod_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.SchoolID_BillingMethod))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.formviewMode.Edit
                            ' This tests the raw code, not the formatted text. An unrecognised
                            ' code such as X still shows the field in Edit mode, even though its
                            ' formatted text is empty.
                            If Me.SchoolID_BillingMethod = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolID_BillingMethod_Invoiced_Visible() As Boolean
        Get
            ' This is visibility for the Invoiced option, keyed by a literal name. Unlike the
            ' field visibility, it ignores ViewMode and the current value, so only the hook can
            ' hide this option.
            Select Case Me.UserCodeCheckVisibility("SchoolID_BillingMethod_Invoiced")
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

    Public ReadOnly Property SchoolID_BillingMethod_Internal_Visible() As Boolean
        Get
            ' This works the same way for the Internal option. With no hook answer, or
            ' Notspecified, it shows; only an explicit Hide or an unknown enum value hides it.
            Select Case Me.UserCodeCheckVisibility("SchoolID_BillingMethod_Internal")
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
    ''' The type is nullable, so the Edit-mode test can tell an unset area, or a missing school,
    ''' apart from one that is set.
    ''' </summary>
    <VSEditor("tblSchool", "Area")>
    Public ReadOnly Property SchoolID_Area() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk = Me.SchoolID_SchoolLK
            If lk Is Nothing Then Return Nothing
            Return lk.Area
        End Get
    End Property
    Public ReadOnly Property SchoolID_Area_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(nameof(SchoolID_Area), retVal) Then Return retVal

            Return XperiosLanguage.GetLanguageString("Area", "Area")
        End Get
    End Property

    Public ReadOnly Property SchoolID_Area_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.SchoolID_Area))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.formviewMode.Edit
                            ' In Edit mode the field hides whenever the value is Nothing. Template
                            ' and every other mode show it.
                            If Me.SchoolID_Area Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The type is a non-nullable Guid, so a missing school returns the default Guid value rather
    ''' than Nothing. For the same reason, the visibility property below has no emptiness check.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolType")>
    Public ReadOnly Property SchoolID_SchoolType() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk = Me.SchoolID_SchoolLK
            If lk Is Nothing Then Return Nothing
            Return lk.SchoolType
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolType_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(nameof(SchoolID_SchoolType), retVal) Then Return retVal

            Return XperiosLanguage.GetLanguageString("SchoolType", "School Type")
        End Get
    End Property

    Public ReadOnly Property SchoolID_SchoolType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.SchoolID_SchoolType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Both branches return True, so without a hook override the school type
                        ' shows in every mode.
                        Case TortenixCoreEnums.formviewMode.Edit, TortenixCoreEnums.formviewMode.Template
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The type is nullable. It returns Nothing when the school is missing or has no funding value,
    ''' and the Edit-mode visibility test hides the field in both cases.
    ''' </summary>
    <VSEditor("tblSchool", "Funding")>
    Public ReadOnly Property SchoolID_Funding() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk = Me.SchoolID_SchoolLK
            If lk Is Nothing Then Return Nothing
            Return lk.Funding
        End Get
    End Property
    Public ReadOnly Property SchoolID_Funding_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(nameof(SchoolID_Funding), retVal) Then Return retVal

            Return XperiosLanguage.GetLanguageString("Funding", "Funding")
        End Get
    End Property

    Public ReadOnly Property SchoolID_Funding_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.SchoolID_Funding))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.formviewMode.Edit
                            ' This is the same Edit-mode rule as Area: hidden when Nothing, and
                            ' shown in every other mode.
                            If Me.SchoolID_Funding Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The type is nullable and it reads the LocalAuthority member of the school lookup. It returns
    ''' Nothing without a loaded school.
    ''' </summary>
    <VSEditor("tblSchool", "LocalAuthority")>
    Public ReadOnly Property SchoolID_LocalAuthority() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk = Me.SchoolID_SchoolLK
            If lk Is Nothing Then Return Nothing
            Return lk.LocalAuthority
        End Get
    End Property
    Public ReadOnly Property SchoolID_LocalAuthority_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(nameof(SchoolID_LocalAuthority), retVal) Then Return retVal

            Return XperiosLanguage.GetLanguageString("LocalAuthority", "Local Authority")
        End Get
    End Property

    Public ReadOnly Property SchoolID_LocalAuthority_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.SchoolID_LocalAuthority))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.formviewMode.Edit
                            ' In Edit mode it is hidden when no local authority is set or no
                            ' school is loaded.
                            If Me.SchoolID_LocalAuthority Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The type is nullable and it reads the Ward member. A missing school gives Nothing, which the
    ''' visibility property treats the same as an unset ward.
    ''' </summary>
    <VSEditor("tblSchool", "Ward")>
    Public ReadOnly Property SchoolID_Ward() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk = Me.SchoolID_SchoolLK
            If lk Is Nothing Then Return Nothing
            Return lk.Ward
        End Get
    End Property
    Public ReadOnly Property SchoolID_Ward_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(nameof(SchoolID_Ward), retVal) Then Return retVal

            Return XperiosLanguage.GetLanguageString("Ward", "Ward")
        End Get
    End Property

    Public ReadOnly Property SchoolID_Ward_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.SchoolID_Ward))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.formviewMode.Edit
                            ' In Edit mode it is hidden when the ward is Nothing; otherwise it is
                            ' shown.
                            If Me.SchoolID_Ward Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The type is nullable and it reads the SchoolCategory member of the school lookup, following
    ''' the same design-mode and missing-lookup rules as the other Guid fields.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolCategory")>
    Public ReadOnly Property SchoolID_SchoolCategory() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk = Me.SchoolID_SchoolLK
            If lk Is Nothing Then Return Nothing
            Return lk.SchoolCategory
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolCategory_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(nameof(SchoolID_SchoolCategory), retVal) Then Return retVal

            Return XperiosLanguage.GetLanguageString("SchoolCategory", "School Category")
        End Get
    End Property

    Public ReadOnly Property SchoolID_SchoolCategory_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.SchoolID_SchoolCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.formviewMode.Edit
                            ' In Edit mode it is hidden when the category is Nothing, whether
                            ' because it is unset or because no school is loaded.
                            If Me.SchoolID_SchoolCategory Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The return type is Byte, so Return Nothing for a missing school becomes 0. That is the same
    ''' value a school with standard breaks would return.
    ''' </summary>
    <VSEditor("tblSchool", "AlternativeTermBreak")>
    Public ReadOnly Property SchoolID_AlternativeTermBreak() As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            Dim lk = Me.SchoolID_SchoolLK
            If lk Is Nothing Then Return Nothing
            Return lk.AlternativeTermBreak
        End Get
    End Property
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Formatted() As String
        Get
            Dim retVal As String = ""
            ' The user hook may replace the text. Otherwise the byte value chooses one of the
            ' fixed strings below.
            If UserGetFormattedValue(nameof(SchoolID_AlternativeTermBreak), retVal) Then Return retVal
            ' Maps the byte to display text: 0 gives Standard Breaks, 1 gives Alternative 1 and 2
            ' gives Alternative 2. Any larger value, such as 3, gives empty text. With no school
            ' loaded the getter yields 0, so this shows Standard Breaks.
            Select Case Me.SchoolID_AlternativeTermBreak
                Case 0
                    Return "Standard Breaks"
                Case 1
                    Return "Alternative 1"
                Case 2
                    Return "Alternative 2"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolID_AlternativeTermBreak_Label() As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc(nameof(SchoolID_AlternativeTermBreak), retVal) Then Return retVal

            Return XperiosLanguage.GetLanguageString("AlternativeTermBreak", "Alternative Term Break")
        End Get
    End Property

    Public ReadOnly Property SchoolID_AlternativeTermBreak_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.SchoolID_AlternativeTermBreak))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' A Byte can never be Nothing or empty, so no value test applies. The
                        ' field shows in every view mode unless the hook hides it.
                        Case TortenixCoreEnums.formviewMode.Edit, TortenixCoreEnums.formviewMode.Template
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolID_AlternativeTermBreak_Standard_Visible() As Boolean
        Get
            ' Option visibility for the Standard choice, keyed by a literal name. It ignores
            ' ViewMode and the stored value.
            Select Case Me.UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Standard")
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

    Public ReadOnly Property SchoolID_AlternativeTermBreak_Alternative1_Visible() As Boolean
        Get
            ' Option visibility for the Alternative1 choice. Only an explicit Hide, or an enum
            ' value outside the three handled ones, returns False.
            Select Case Me.UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Alternative1")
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

    Public ReadOnly Property SchoolID_AlternativeTermBreak_Alternative2_Visible() As Boolean
        Get
            ' Option visibility for the Alternative2 choice, following the same rules as the two
            ' option properties above.
            Select Case Me.UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Alternative2")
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


    Public ReadOnly Property SchoolID_Archive_Label() As String
        Get
            Dim retVal As String = ""
            ' The literal key SchoolID_Archive lets the hook relabel the school Archive field
            ' separately, while the fallback shares the Archive language key.
            If UserGetLabelDsc("SchoolID_Archive", retVal) Then Return retVal

            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property SchoolID_Archive_Visible() As Boolean
        Get
            ' With no override the result is True in every view mode. The literal key must match
            ' the hook's expectations exactly, since a rename will not change it.
            Select Case Me.UserCodeCheckVisibility("SchoolID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.formviewMode.Edit, TortenixCoreEnums.formviewMode.Template
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#End Region

#End Region

End Class
