' Exposes read-only display fields taken from a hire's related remission, resource group, resource
' category, resource type and service type lookups. Most fields come as a triple of value, label
' and visibility properties. Value getters return a fixed placeholder in design mode; otherwise
' they read the matching member of the loaded lookup object, falling back to Nothing or 0 when
' that lookup is absent. Label getters consult the user-label hook before the language strings.
' Visibility getters consult the user visibility hook and, only when it is Notspecified, apply
' view-mode rules under which data view hides string and nullable fields that hold no value. The
' service type category also gets display text through a user format hook or an enum lookup.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.AttributeEnums
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DatabaseNames
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModel

    ''' <summary>
    ''' Each field comes as a value read from its lookup record, a _Label and a _Visible rule. The
    ''' field-name string passed to the user hooks is the property name without its suffix. Keep the
    ''' two in step when renaming, or user overrides stored under the old string stop applying.
    ''' </summary>
    <VSEditor("tblRemission", "FromSchoolYear")>
    Public ReadOnly Property Remission_FromSchoolYear() As Byte
        Get
            ' In design mode a fixed placeholder is returned before the lookup is touched. The
            ' designer can then render without a loaded record.
            If Bootstrapper.IsDesignMode = True Then Return CByte("1")
            ' The null test guards the member read in the Else branch. Without it, reading this
            ' property for a hire with no remission loaded would throw a NullReferenceException on
            ' every binding read.
            If Me.Remission_RemissionLK Is Nothing Then
                ' A missing remission reads as school year 0. Nothing here separates that from a
                ' stored 0.
                Return 0
            Else
                ' The getter keeps no copy of the value and reads the lookup on each get, so the
                ' result follows whatever remission object is currently assigned.
                Return Me.Remission_RemissionLK.FromSchoolYear
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label is recomputed on every read and this getter stores nothing. A user label or
    ''' language change shows up the next time a binding reads the property.
    ''' </summary>
    Public ReadOnly Property Remission_FromSchoolYear_Label() As String
        Get
            ' _Label is handed to the user-label hook and is read back only on the branch where
            ' the hook returns True.
            Dim _Label As String = ""
            ' A user label stored under this field name wins. Otherwise the language string for
            ' the key is used, with the English text as fallback when no translation exists.
            If UserGetLabelDsc("Remission_FromSchoolYear", _Label) = False Then
                Return XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            Else
                ' The user label is returned exactly as the hook left it. This getter applies no
                ' trimming or check of its own.
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' The string passed to the visibility hook matches the one the label getter passes to its
    ''' hook. A single user setting name therefore governs both the label and the visibility of this
    ''' field.
    ''' </summary>
    Public ReadOnly Property Remission_FromSchoolYear_Visible() As Boolean
        Get
            ' The hook is queried once per read, and its result is matched against the three enum
            ' values handled below.
            Dim CheckVis = UserCodeCheckVisibility("Remission_FromSchoolYear")
            ' Order of the visibility rules: an explicit user Hide or Show overrides everything.
            ' Only Notspecified falls through to the view-mode rules, and every view mode shows
            ' this field by default.
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is read at the moment of each get, so switching view mode changes
                    ' this result at the next read without any stored state here.
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            Return True
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the user setting is none of the three handled values, and then the
            ' field is hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute pairs this property with the ToSchoolYear column of tblRemission. The getter
    ''' reads the member of the same name from the same remission lookup used by FromSchoolYear.
    ''' </summary>
    <VSEditor("tblRemission", "ToSchoolYear")>
    Public ReadOnly Property Remission_ToSchoolYear() As Byte
        Get
            ' Design mode returns 1, the same placeholder FromSchoolYear uses, so in the designer
            ' both years show the same value.
            If Bootstrapper.IsDesignMode = True Then Return CByte("1")
            If Me.Remission_RemissionLK Is Nothing Then
                ' A missing remission reads as 0, the same as a stored 0.
                Return 0
            Else
                ' This value is read independently of FromSchoolYear, and this getter does not
                ' compare the two years. Being a Byte, any value it returns lies in 0 to 255.
                Return Me.Remission_RemissionLK.ToSchoolYear
            End If
        End Get
    End Property
    ''' <summary>
    ''' With no user label under "Remission_ToSchoolYear", the key "ToSchoolYear" is looked up and
    ''' "To School Year" is the fallback text.
    ''' </summary>
    Public ReadOnly Property Remission_ToSchoolYear_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("Remission_ToSchoolYear", _Label) = False Then
                Return XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            Else
                Return _Label
            End If
        End Get
    End Property
    Public ReadOnly Property Remission_ToSchoolYear_Visible() As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("Remission_ToSchoolYear")
            ' The precedence matches the FromSchoolYear visibility. A user Hide or Show decides
            ' the result, and only Notspecified reaches the view-mode branches, all of which
            ' return True for this field.
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            Return True
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the hook returns a value other than Hide, Show or Notspecified,
            ' and then the field is hidden.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The archive flag has label and visibility properties here but no value getter in this class
    ''' part. Its label resolves in the same user-hook-then-language order as the others.
    ''' </summary>
    Public ReadOnly Property Remission_Archive_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("Remission_Archive", _Label) = False Then
                ' The "Archive" language key is shared with the ResourceGroup and ResourceType
                ' archive labels, so translating it changes all three. A user label still applies
                ' to this field alone, because it is keyed by "Remission_Archive".
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' No value is tested for the remission archive, so once the hook says Notspecified, every view
    ''' mode shows it.
    ''' </summary>
    Public ReadOnly Property Remission_Archive_Visible() As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("Remission_Archive")
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            Return True
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a maximum length of 100. This getter neither truncates nor checks the
    ''' length of the string the lookup returns.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc() As String
        Get
            ' Design-mode placeholder, returned before the lookup is read.
            If Bootstrapper.IsDesignMode = True Then Return "(ResourceGroupDsc Value)"
            ' When no resource group is loaded, this returns Nothing rather than an empty string.
            ' Code testing with Is Nothing can tell that apart from a stored blank; the data-view
            ' check in the visibility getter cannot.
            If Me.ResourceGroup_ResourceGroupLK Is Nothing Then
                Return Nothing
            Else
                ' Every ResourceGroup_ value property reads the same ResourceGroup_ResourceGroupLK
                ' object, so all of them change together when that lookup is replaced or cleared.
                Return Me.ResourceGroup_ResourceGroupLK.ResourceGroupDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' User labels for this field are keyed by "ResourceGroup_ResourceGroupDsc". The language key
    ''' is "ResourceGroupDsc", with "Resource Group" as the fallback text.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("ResourceGroup_ResourceGroupDsc", _Label) = False Then
                ' This field and ResourceType_ResourceGroup both default to "Resource Group" but
                ' use different language keys, so their translations can differ.
                Return XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            Else
                Return _Label
            End If
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Visible() As Boolean
        Get
            ' For this field, data view is the only mode where the value itself decides
            ' visibility. Every other mode depends on the user hook alone.
            Dim CheckVis = UserCodeCheckVisibility("ResourceGroup_ResourceGroupDsc")
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: with the hook at Notspecified, data view and a group whose
                    ' description is "Tools" give True, while no loaded group gives False. Form
                    ' gives True in both cases.
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            ' VB's string = treats Nothing and "" as equal. Data view hides the
                            ' field both when no group is loaded and when its description is
                            ' blank.
                            If ResourceGroup_ResourceGroupDsc = "" Then Return False Else Return True
                        ' Form and FormWithView show the description whether or not it is blank.
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The Guid type is not nullable, so this property cannot report a missing category as null.
    ''' The visibility getter below accordingly has no value test.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceCategory")>
    Public ReadOnly Property ResourceGroup_ResourceCategory() As Guid
        Get
            ' Design mode returns a Guid parsed from a fixed literal. Guid.Parse throws a
            ' FormatException for a malformed string, so the literal must remain a well-formed
            ' Guid.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ResourceGroup_ResourceGroupLK Is Nothing Then
                ' The property type is a non-nullable Guid, so Nothing becomes Guid's default
                ' value, not null. Callers cannot tell a missing group from one that holds that
                ' default.
                Return Nothing
            Else
                ' The category Guid is read from the resource group lookup. No category lookup of
                ' its own is consulted, so the value follows the selected group.
                Return Me.ResourceGroup_ResourceGroupLK.ResourceCategory
            End If
        End Get
    End Property
    ''' <summary>
    ''' User labels key on "ResourceGroup_ResourceCategory", and the language key is
    ''' "ResourceCategory".
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceCategory_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("ResourceGroup_ResourceCategory", _Label) = False Then
                Return XperiosLanguage.GetLanguageString("ResourceCategory", "Resource Category")
            Else
                Return _Label
            End If
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategory_Visible() As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("ResourceGroup_ResourceCategory")
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is consulted only after the hook returns Notspecified. For this
                    ' Guid field, all four branches return True.
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            ' Value-typed fields have no empty test. Data view shows them even
                            ' when no group is loaded and they hold only the type's default.
                            Return True
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The VAT code Guid comes from the same resource group lookup as the category and ledger code.
    ''' All three share the same missing-group behaviour.
    ''' </summary>
    <VSEditor("tblResourceGroup", "VATCode")>
    Public ReadOnly Property ResourceGroup_VATCode() As Guid
        Get
            ' Same fixed design-mode Guid as the other non-nullable Guid fields in this class
            ' part.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ResourceGroup_ResourceGroupLK Is Nothing Then
                ' Non-nullable Guid: a missing group yields the type's default value rather than
                ' null.
                Return Nothing
            Else
                ' The group's VATCode is returned as stored, with no conversion or lookup of its
                ' description.
                Return Me.ResourceGroup_ResourceGroupLK.VATCode
            End If
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_VATCode_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("ResourceGroup_VATCode", _Label) = False Then
                ' The fallback text equals the key, "VATCode". Without a translation or a user
                ' label, that exact text is shown.
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' The hook decides first. Under Notspecified, the VAT code is shown in every view mode, even
    ''' when no group is loaded.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_VATCode_Visible() As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("ResourceGroup_VATCode")
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            Return True
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The ledger code follows the same pattern as VATCode. The Guid is read from the group lookup,
    ''' and a missing group yields the non-nullable type's default.
    ''' </summary>
    <VSEditor("tblResourceGroup", "LedgerCode")>
    Public ReadOnly Property ResourceGroup_LedgerCode() As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ResourceGroup_ResourceGroupLK Is Nothing Then
                ' Non-nullable Guid: a missing group yields the type's default value rather than
                ' null.
                Return Nothing
            Else
                ' The group's LedgerCode is returned as stored.
                Return Me.ResourceGroup_ResourceGroupLK.LedgerCode
            End If
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_LedgerCode_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("ResourceGroup_LedgerCode", _Label) = False Then
                ' With no user label under "ResourceGroup_LedgerCode", the key "LedgerCode" is
                ' looked up, falling back to "Ledger Code".
                Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified, all view modes show the ledger code because no value test is applied.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_LedgerCode_Visible() As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("ResourceGroup_LedgerCode")
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            Return True
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Guid? lets this property report Nothing, so unlike VATCode and LedgerCode a missing group
    ''' and a missing rate both read as Nothing.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ActivityRate")>
    Public ReadOnly Property ResourceGroup_ActivityRate() As Guid?
        Get
            ' The design-mode Guid widens implicitly to Guid?, so the designer sees a value and
            ' the field stays visible in data view.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ResourceGroup_ResourceGroupLK Is Nothing Then
                Return Nothing
            Else
                ' The group's ActivityRate is passed through unchanged and may itself be Nothing.
                Return Me.ResourceGroup_ResourceGroupLK.ActivityRate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Labels key on "ResourceGroup_ActivityRate" for user overrides and on "ActivityRate" for the
    ''' language lookup.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ActivityRate_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("ResourceGroup_ActivityRate", _Label) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike the non-nullable Guid fields, this visibility getter tests the value in data view.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ActivityRate_Visible() As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("ResourceGroup_ActivityRate")
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            ' The nullable Guid is Nothing both when no group is loaded and when
                            ' the group has no activity rate. Data view hides the field in either
                            ' case.
                            If ResourceGroup_ActivityRate Is Nothing Then Return False Else Return True
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to the OfferForHire column of tblResourceGroup. The value
    ''' is read from the group lookup like the other group fields.
    ''' </summary>
    <VSEditor("tblResourceGroup", "OfferForHire")>
    Public ReadOnly Property ResourceGroup_OfferForHire() As Boolean
        Get
            ' Design mode returns False, so in the designer this flag reads as off rather than
            ' showing a placeholder.
            If Bootstrapper.IsDesignMode = True Then Return False
            If Me.ResourceGroup_ResourceGroupLK Is Nothing Then
                ' Nothing converted to Boolean is False. A missing resource group therefore reads
                ' exactly like a group stored with OfferForHire off.
                Return Nothing
            Else
                ' The stored flag is returned directly.
                Return Me.ResourceGroup_ResourceGroupLK.OfferForHire
            End If
        End Get
    End Property
    ''' <summary>
    ''' Labels key on "ResourceGroup_OfferForHire" for users and on "OfferForHire" for the language
    ''' lookup, falling back to "Offer For Hire".
    ''' </summary>
    Public ReadOnly Property ResourceGroup_OfferForHire_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("ResourceGroup_OfferForHire", _Label) = False Then
                Return XperiosLanguage.GetLanguageString("OfferForHire", "Offer For Hire")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' A Boolean field has no empty state to test. Under Notspecified, data view shows the flag
    ''' whether it is True or False, as do the other modes.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_OfferForHire_Visible() As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("ResourceGroup_OfferForHire")
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            Return True
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' OfferForSale mirrors OfferForHire in every branch. Only the column read and the label keys
    ''' differ.
    ''' </summary>
    <VSEditor("tblResourceGroup", "OfferForSale")>
    Public ReadOnly Property ResourceGroup_OfferForSale() As Boolean
        Get
            ' Design mode returns False, as for OfferForHire.
            If Bootstrapper.IsDesignMode = True Then Return False
            If Me.ResourceGroup_ResourceGroupLK Is Nothing Then
                ' As with OfferForHire, a missing group reads as False, the same as a stored
                ' False.
                Return Nothing
            Else
                Return Me.ResourceGroup_ResourceGroupLK.OfferForSale
            End If
        End Get
    End Property
    ''' <summary>
    ''' User labels key on "ResourceGroup_OfferForSale", and the language key is "OfferForSale".
    ''' </summary>
    Public ReadOnly Property ResourceGroup_OfferForSale_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("ResourceGroup_OfferForSale", _Label) = False Then
                Return XperiosLanguage.GetLanguageString("OfferForSale", "Offer For Sale")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' As with OfferForHire, under Notspecified all view modes show the flag.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_OfferForSale_Visible() As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("ResourceGroup_OfferForSale")
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            Return True
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This field is a nullable Guid like ActivityRate, so a missing group and an unset form both
    ''' read as Nothing.
    ''' </summary>
    <VSEditor("tblResourceGroup", "AdditionalInformationForm")>
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ResourceGroup_ResourceGroupLK Is Nothing Then
                Return Nothing
            Else
                ' The group's AdditionalInformationForm is passed through unchanged and may be
                ' Nothing.
                Return Me.ResourceGroup_ResourceGroupLK.AdditionalInformationForm
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback text "Additional Information Form" is used only when neither a user label nor a
    ''' translation for "AdditionalInformationForm" exists.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("ResourceGroup_AdditionalInformationForm", _Label) = False Then
                Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            Else
                Return _Label
            End If
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Visible() As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("ResourceGroup_AdditionalInformationForm")
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            ' Hidden in data view when no group is loaded or the group has no
                            ' additional information form.
                            If ResourceGroup_AdditionalInformationForm Is Nothing Then Return False Else Return True
                        ' In form modes the field is shown even when it holds Nothing.
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' User labels here key on "ResourceGroup_Archive", so this label can be overridden apart from
    ''' the remission and resource type archive labels.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Archive_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("ResourceGroup_Archive", _Label) = False Then
                ' Shares the "Archive" language key with the remission and resource type archive
                ' labels.
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' No value is tested for the group archive. Under Notspecified, it is shown in all view modes.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Archive_Visible() As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("ResourceGroup_Archive")
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            Return True
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblResourceCategory, but the value is read through the resource group
    ''' lookup. The category fields follow whichever group is selected and return Nothing when none
    ''' is loaded.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc() As String
        Get
            ' The design-mode placeholder text is returned before the group lookup is read.
            If Bootstrapper.IsDesignMode = True Then Return "(ResourceCategoryDsc Value)"
            If Me.ResourceGroup_ResourceGroupLK Is Nothing Then
                Return Nothing
            Else
                ' The group lookup exposes the category description directly, and that value is
                ' passed through unchanged.
                Return Me.ResourceGroup_ResourceGroupLK.ResourceCategoryDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' User labels key on "ResourceGroup_ResourceCategoryDsc" even though the value comes from
    ''' tblResourceCategory per the attribute.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("ResourceGroup_ResourceCategoryDsc", _Label) = False Then
                ' This field and ResourceGroup_ResourceCategory share the default text "Resource
                ' Category" but use separate language keys.
                Return XperiosLanguage.GetLanguageString("ResourceCategoryDsc", "Resource Category")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Data view is the only mode whose result depends on the category description.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Visible() As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("ResourceGroup_ResourceCategoryDsc")
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            ' Nothing and "" compare equal here, so data view hides the field with
                            ' no group loaded or with a blank category description.
                            If ResourceGroup_ResourceCategoryDsc = "" Then Return False Else Return True
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a maximum length of 1 for the category type. This getter returns
    ''' whatever string the group lookup holds, without checking its length.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryType() As String
        Get
            ' Design-mode placeholder, returned before the lookup is read.
            If Bootstrapper.IsDesignMode = True Then Return "(ResourceCategoryType Value)"
            If Me.ResourceGroup_ResourceGroupLK Is Nothing Then
                Return Nothing
            Else
                ' The category type is read from the resource group lookup, like the category
                ' description above.
                Return Me.ResourceGroup_ResourceGroupLK.ResourceCategoryType
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label resolves through key "ResourceCategoryType", with fallback "Resource Category
    ''' Type", unless a user label exists under "ResourceGroup_ResourceCategoryType".
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("ResourceGroup_ResourceCategoryType", _Label) = False Then
                Return XperiosLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
            Else
                Return _Label
            End If
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Visible() As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("ResourceGroup_ResourceCategoryType")
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            ' Hidden in data view when no group is loaded or the category type is
                            ' blank, since Nothing = "" is True.
                            If ResourceGroup_ResourceCategoryType = "" Then Return False Else Return True
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The ResourceType_ fields read a separate lookup, ResourceType_ResourceTypeLK. They can be
    ''' loaded or missing independently of the ResourceGroup_ fields above.
    ''' </summary>
    <VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceType_ResourceTypeDsc() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ResourceTypeDsc Value)"
            ' Returns Nothing when no resource type is loaded, and the data-view check then hides
            ' the description.
            If Me.ResourceType_ResourceTypeLK Is Nothing Then
                Return Nothing
            Else
                Return Me.ResourceType_ResourceTypeLK.ResourceTypeDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' User labels key on "ResourceType_ResourceTypeDsc", and the language key is
    ''' "ResourceTypeDsc", with fallback "Resource Type".
    ''' </summary>
    Public ReadOnly Property ResourceType_ResourceTypeDsc_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("ResourceType_ResourceTypeDsc", _Label) = False Then
                Return XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            Else
                Return _Label
            End If
        End Get
    End Property
    Public ReadOnly Property ResourceType_ResourceTypeDsc_Visible() As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("ResourceType_ResourceTypeDsc")
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            ' Hidden in data view when no resource type is loaded or its
                            ' description is blank.
                            If ResourceType_ResourceTypeDsc = "" Then Return False Else Return True
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is the group Guid stored on the resource type record. It is read from the type lookup
    ''' and is not compared here with the group held in ResourceGroup_ResourceGroupLK.
    ''' </summary>
    <VSEditor("tblResourceType", "ResourceGroup")>
    Public ReadOnly Property ResourceType_ResourceGroup() As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ResourceType_ResourceTypeLK Is Nothing Then
                ' Non-nullable Guid: a missing resource type yields the type's default value
                ' rather than null.
                Return Nothing
            Else
                ' The type's ResourceGroup Guid is returned as stored.
                Return Me.ResourceType_ResourceTypeLK.ResourceGroup
            End If
        End Get
    End Property
    Public ReadOnly Property ResourceType_ResourceGroup_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("ResourceType_ResourceGroup", _Label) = False Then
                ' The language key "ResourceGroup" differs from the "ResourceGroupDsc" key used
                ' for the group description label, although both fall back to "Resource Group".
                Return XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' This is a non-nullable Guid, so under Notspecified all view modes show it, with no value
    ''' test even in data view.
    ''' </summary>
    Public ReadOnly Property ResourceType_ResourceGroup_Visible() As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("ResourceType_ResourceGroup")
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            Return True
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' User labels key on "ResourceType_Archive", keeping this override separate from the other two
    ''' archive labels.
    ''' </summary>
    Public ReadOnly Property ResourceType_Archive_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("ResourceType_Archive", _Label) = False Then
                ' Shares the "Archive" language key with the remission and resource group archive
                ' labels.
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return _Label
            End If
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified the resource type archive is shown in all view modes.
    ''' </summary>
    Public ReadOnly Property ResourceType_Archive_Visible() As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("ResourceType_Archive")
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            Return True
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The ServiceType_ fields read their own lookup, ServiceType_ServiceTypeLK, independent of the
    ''' resource and remission lookups.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeDsc Value)"
            ' Returns Nothing when no service type is loaded, and data view then hides the field.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            Else
                Return Me.ServiceType_ServiceTypeLK.ServiceTypeDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Labels key on "ServiceType_ServiceTypeDsc" for users and on "ServiceTypeDsc" for the
    ''' language lookup, falling back to "Service Type".
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeDsc", _Label) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            Else
                Return _Label
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible() As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            ' Hidden in data view when no service type is loaded or its
                            ' description is blank.
                            If ServiceType_ServiceTypeDsc = "" Then Return False Else Return True
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The title follows the same pattern as the description: one MaxLength of 100 recorded on the
    ''' attribute and Nothing returned without a loaded service type.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeTitle() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeTitle Value)"
            If Me.ServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            Else
                Return Me.ServiceType_ServiceTypeLK.ServiceTypeTitle
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback text "Service Type Title" is used only without a user label or a translation
    ''' for "ServiceTypeTitle".
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeTitle_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeTitle", _Label) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            Else
                Return _Label
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeTitle_Visible() As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("ServiceType_ServiceTypeTitle")
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            ' Hidden in data view when no service type is loaded or the title is
                            ' blank.
                            If ServiceType_ServiceTypeTitle = "" Then Return False Else Return True
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The subtitle follows the same pattern as the title and description, with its own column,
    ''' label keys and data-view blank test.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ServiceTypeSubTitle Value)"
            If Me.ServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            Else
                Return Me.ServiceType_ServiceTypeLK.ServiceTypeSubTitle
            End If
        End Get
    End Property
    ''' <summary>
    ''' User labels key on "ServiceType_ServiceTypeSubTitle", and the language key is
    ''' "ServiceTypeSubTitle".
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeSubTitle", _Label) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            Else
                Return _Label
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Visible() As Boolean
        Get
            Dim CheckVis = UserCodeCheckVisibility("ServiceType_ServiceTypeSubTitle")
            Select Case CheckVis
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Data
                            ' Hidden in data view when no service type is loaded or the subtitle
                            ' is blank.
                            If ServiceType_ServiceTypeSubTitle = "" Then Return False Else Return True
                        Case ViewModeEnum.Form
                            Return True
                        Case ViewModeEnum.FormWithView
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The category is stored as a Byte. The visible text for it comes from the _Formatted property
    ''' below rather than from this raw value.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory() As Byte
        Get
            ' Design mode returns 1, so in the designer the formatted value shows the enum entry
            ' with key 1.
            If Bootstrapper.IsDesignMode = True Then Return CByte("1")
            If Me.ServiceType_ServiceTypeLK Is Nothing Then
                ' A missing service type reads as 0. The formatted value below then looks up key
                ' 0.
                Return 0
            Else
                ' The stored byte is returned as is, and the formatted property maps it to enum
                ' text.
                Return Me.ServiceType_ServiceTypeLK.ServiceTypeCategory
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nothing here caches, so each read runs the user format hook and, failing that, builds and
    ''' searches the enum list again. No label or visibility property accompanies this value in this
    ''' class part.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted() As String
        Get
            ' In the Where lambda, ServiceType_ServiceTypeCategory is read once per enum entry.
            ' Example: with the lookup holding 2, each entry's Key is compared with 2, and the
            ' Value of the first match in Value order is returned.
            Dim _Formatted As String = ""
            ' A user-supplied format wins outright and skips the enum lookup.
            If UserGetFormattedValue("ServiceType_ServiceTypeCategory", _Formatted) Then Return _Formatted
            ' With no user format, the stored byte is matched against the enum's keys. Sorting by
            ' Value first means that if two entries ever shared a key, the one with the lowest
            ' Value would be shown. A missing service type reads as 0 here, so key 0 is what gets
            ' looked up.
            Return CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum).OrderBy(Function(x) x.Value).Where(Function(x) x.Key = ServiceType_ServiceTypeCategory).FirstOrDefault.Value
        End Get
    End Property

End Class
