' Exposes read-only fields of the purchase item's related records to its bindings: pupil doctor
' details and assisted purchase date, the resource group with its category data, the resource type
' and the service type. Each value is read through a lookup object (PupilID_PupilLK,
' ResourceGroup_ResourceGroupLK, ResourceType_ResourceTypeLK, ServiceType_ServiceTypeLK), so a
' lookup that is not loaded yields Nothing, Guid.Empty, False or zero instead of an error. Most
' fields come as a value property with matching _Label and _Visible properties, and the date also
' has a _Formatted one. Labels, formatting and visibility first ask per-field override hooks keyed
' by the property name, and only then fall back to language strings or ViewMode rules. No state is
' kept here: every getter recomputes from the lookups, ViewMode and the hooks on each read, and
' every value getter returns a fixed sample in design mode.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.Client
Imports Tortenix.Galsania.Core

Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class PurchaseViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Visibility of the doctor's address. An override from UserCodeCheckVisibility decides first;
    ''' only when it reports Notspecified does ViewMode matter, where View mode hides an empty
    ''' address and every other mode shows it.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsAddress_Visible As Boolean
        Get
            ' The hook is keyed by the field's property name without the _Visible suffix. An
            ' explicit Hide or Show wins over any mode rule, even when the value is empty.
            Select Case UserCodeCheckVisibility("PupilID_DoctorsAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified is the only branch that looks at the data or the mode; the result
                ' depends on both the hook and the current edit state.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditMode.View
                            ' VB string equality treats Nothing as equal to "", so a blank address
                            ' and a missing pupil lookup both give False. Example: no pupil loaded
                            ' and ViewMode View, so the value is Nothing and the field is hidden;
                            ' the same state in an edit mode returns True from the Case Else.
                            Return If(Me.PupilID_DoctorsAddress = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the hook returns a value other than Hide, Show or Notspecified,
            ' and such a value hides the field.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute carries the source table, the column and a maximum length of 20; this getter
    ''' only reads and does not enforce that length.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsTelNo", MaxLength:=20)>
    Public ReadOnly Property PupilID_DoctorsTelNo As String
        Get
            ' In design mode a placeholder containing the column name is returned, so a layout can
            ' be viewed without loaded data.
            If Bootstrapper.IsDesignMode Then Return "(DoctorsTelNo Value)"
            ' The ?. operator returns Nothing instead of throwing when no pupil lookup is present.
            Return Me.PupilID_PupilLK?.DoctorsTelNo
        End Get
    End Property
    ''' <summary>
    ''' Label text. When UserGetLabelDsc returns True, whatever it left in LTxt is returned
    ''' unchanged. When it returns False, the language table is asked for key DoctorsTelNo with
    ''' Doctors Tel No as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsTelNo_Label As String
        Get
            Dim LTxt As String = ""
            If Me.UserGetLabelDsc("PupilID_DoctorsTelNo", LTxt) = False Then
                LTxt = GalsaniaLanguage.GetLanguageString("DoctorsTelNo", "Doctors Tel No")
            End If
            Return LTxt
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the address. In View mode a Nothing or empty phone number hides the field, and
    ''' editing modes always show it.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditMode.View
                            Return If(Me.PupilID_DoctorsTelNo = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable, because both an unset date on the pupil and a missing pupil lookup read as
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "AssistedPurchaseDate")>
    Public ReadOnly Property PupilID_AssistedPurchaseDate As Nullable(Of Date)
        Get
            ' In design mode a fixed sample date built with CDate is returned, so date-bound
            ' controls have something to render.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' ?. on a Nullable(Of Date) member gives Nothing when the lookup is absent, which
            ' matches the property type directly.
            Return Me.PupilID_PupilLK?.AssistedPurchaseDate
        End Get
    End Property
    ''' <summary>
    ''' Display text for the date. A hook result from UserGetFormattedValue replaces the default.
    ''' Otherwise a present date becomes a two-digit day, an abbreviated month name and a two-digit
    ''' year, and a missing date stays an empty string.
    ''' </summary>
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Formatted As String
        Get
            Dim LFormatted As String = ""
            If Me.UserGetFormattedValue("PupilID_AssistedPurchaseDate", LFormatted) = False Then
                If Me.PupilID_AssistedPurchaseDate.HasValue = True Then
                    ' HasValue was checked just above, so the format item always receives a real
                    ' date. Month abbreviations come from CurrentUICulture, not CurrentCulture, so
                    ' the text follows the user's interface language.
                    LFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_AssistedPurchaseDate)
                End If
            End If
            Return LFormatted
        End Get
    End Property
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Label As String
        Get
            Dim LTxt As String = ""
            If Me.UserGetLabelDsc("PupilID_AssistedPurchaseDate", LTxt) = False Then
                LTxt = GalsaniaLanguage.GetLanguageString("AssistedPurchaseDate", "Assisted Purchase Date")
            End If
            Return LTxt
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the assisted purchase date, decided by the override first and then by
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AssistedPurchaseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditMode.View
                            ' A date has no empty string, so View mode tests HasValue instead: a
                            ' missing date or a missing pupil lookup hides the field.
                            Return If(Me.PupilID_AssistedPurchaseDate.HasValue = False, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Resource group fields all read through ResourceGroup_ResourceGroupLK, including the category
    ''' description and type further down whose attributes name a category table.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceGroupDsc Value)"
            ' Returns Nothing when no group lookup is loaded, which the View-mode check below
            ' treats as empty.
            Return Me.ResourceGroup_ResourceGroupLK?.ResourceGroupDsc
        End Get
    End Property
    ''' <summary>
    ''' Language key ResourceGroupDsc with default Resource Group. ResourceType_ResourceGroup_Label
    ''' uses the same default text under another key.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Label As String
        Get
            Dim LTxt As String = ""
            If Me.UserGetLabelDsc("ResourceGroup_ResourceGroupDsc", LTxt) = False Then
                LTxt = GalsaniaLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return LTxt
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditMode.View
                            ' Nothing or "" both hide the description in View mode, because of
                            ' VB's Nothing-equals-empty string comparison.
                            Return If(Me.ResourceGroup_ResourceGroupDsc = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable Guid, so a missing lookup cannot be returned as Nothing and the getter
    ''' substitutes Guid.Empty.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceCategory")>
    Public ReadOnly Property ResourceGroup_ResourceCategory As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' An explicit Is Nothing test is used instead of ?., because ?. on a Guid member would
            ' yield Nullable(Of Guid) rather than the Guid this property returns.
            Return If(Me.ResourceGroup_ResourceGroupLK Is Nothing, Guid.Empty, Me.ResourceGroup_ResourceGroupLK.ResourceCategory)
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategory_Label As String
        Get
            Dim LTxt As String = ""
            If Me.UserGetLabelDsc("ResourceGroup_ResourceCategory", LTxt) = False Then
                LTxt = GalsaniaLanguage.GetLanguageString("ResourceCategory", "Resource Category")
            End If
            Return LTxt
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the category id, decided by the override first; the mode fallback below does
    ''' not look at the value.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only Case Else is present, so without an override the field shows in
                        ' every mode, even View mode with Guid.Empty. The same holds for VAT code,
                        ' ledger code, both offer flags, both Archive entries and
                        ' ResourceType_ResourceGroup.
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same missing-lookup rule as ResourceCategory: Guid.Empty when no group is loaded.
    ''' </summary>
    <VSEditor("tblResourceGroup", "VATCode")>
    Public ReadOnly Property ResourceGroup_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads the group's own VATCode; nothing here resolves it to a description.
            Return If(Me.ResourceGroup_ResourceGroupLK Is Nothing, Guid.Empty, Me.ResourceGroup_ResourceGroupLK.VATCode)
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_VATCode_Label As String
        Get
            Dim LTxt As String = ""
            If Me.UserGetLabelDsc("ResourceGroup_VATCode", LTxt) = False Then
                ' The language key and its default text are the same string here.
                LTxt = GalsaniaLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return LTxt
        End Get
    End Property
    ''' <summary>
    ''' Shown in every mode unless the hook hides it.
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
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Ledger code id, read like the other Guid members of the group lookup.
    ''' </summary>
    <VSEditor("tblResourceGroup", "LedgerCode")>
    Public ReadOnly Property ResourceGroup_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Guid.Empty stands for "no group loaded" and cannot be told apart from a stored empty
            ' id by this getter.
            Return If(Me.ResourceGroup_ResourceGroupLK Is Nothing, Guid.Empty, Me.ResourceGroup_ResourceGroupLK.LedgerCode)
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_LedgerCode_Label As String
        Get
            Dim LTxt As String = ""
            If Me.UserGetLabelDsc("ResourceGroup_LedgerCode", LTxt) = False Then
                LTxt = GalsaniaLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return LTxt
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable result, so ?. is enough: a missing lookup gives Nothing rather than Guid.Empty.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ActivityRate")>
    Public ReadOnly Property ResourceGroup_ActivityRate As Nullable(Of Guid)
        Get
            ' The design-mode Guid is widened to Nullable(Of Guid), so in design mode HasValue is
            ' True and the field shows in View mode.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ResourceGroup_ResourceGroupLK?.ActivityRate
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ActivityRate_Label As String
        Get
            Dim LTxt As String = ""
            If Me.UserGetLabelDsc("ResourceGroup_ActivityRate", LTxt) = False Then
                LTxt = GalsaniaLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return LTxt
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditMode.View
                            ' View mode hides the field when HasValue is False, whether the lookup
                            ' is missing or the group has no activity rate.
                            Return If(Me.ResourceGroup_ActivityRate.HasValue = False, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A missing lookup reads as False, so an unloaded group and a group not offered for hire look
    ''' the same to bindings.
    ''' </summary>
    <VSEditor("tblResourceGroup", "OfferForHire")>
    Public ReadOnly Property ResourceGroup_OfferForHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(Me.ResourceGroup_ResourceGroupLK Is Nothing, False, Me.ResourceGroup_ResourceGroupLK.OfferForHire)
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_OfferForHire_Label As String
        Get
            Dim LTxt As String = ""
            If Me.UserGetLabelDsc("ResourceGroup_OfferForHire", LTxt) = False Then
                LTxt = GalsaniaLanguage.GetLanguageString("OfferForHire", "Offer For Hire")
            End If
            Return LTxt
        End Get
    End Property
    ''' <summary>
    ''' A Boolean has no empty state, so no View-mode test applies and only the hook can hide it.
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
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Mirrors OfferForHire: False both in design mode and when no group is loaded.
    ''' </summary>
    <VSEditor("tblResourceGroup", "OfferForSale")>
    Public ReadOnly Property ResourceGroup_OfferForSale As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(Me.ResourceGroup_ResourceGroupLK Is Nothing, False, Me.ResourceGroup_ResourceGroupLK.OfferForSale)
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_OfferForSale_Label As String
        Get
            Dim LTxt As String = ""
            If Me.UserGetLabelDsc("ResourceGroup_OfferForSale", LTxt) = False Then
                LTxt = GalsaniaLanguage.GetLanguageString("OfferForSale", "Offer For Sale")
            End If
            Return LTxt
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_OfferForSale_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_OfferForSale")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid; the View-mode rule below hides it through HasValue when there is no form or
    ''' no group.
    ''' </summary>
    <VSEditor("tblResourceGroup", "AdditionalInformationForm")>
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' ?. returns Nothing when the lookup is absent, matching the nullable property type.
            Return Me.ResourceGroup_ResourceGroupLK?.AdditionalInformationForm
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Label As String
        Get
            Dim LTxt As String = ""
            If Me.UserGetLabelDsc("ResourceGroup_AdditionalInformationForm", LTxt) = False Then
                LTxt = GalsaniaLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return LTxt
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditMode.View
                            ' Same HasValue test as ActivityRate: the field is hidden in View mode
                            ' only when no form id is present.
                            Return If(Me.ResourceGroup_AdditionalInformationForm.HasValue = False, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_Archive_Label As String
        Get
            Dim LTxt As String = ""
            If Me.UserGetLabelDsc("ResourceGroup_Archive", LTxt) = False Then
                ' Language key Archive is shared with ResourceType_Archive_Label, so one
                ' translation serves both. The override keys differ, so the hook can still relabel
                ' each one separately.
                LTxt = GalsaniaLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LTxt
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Archive is decided by the hook alone; with no override it is shown in every
    ''' mode.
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
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Read from the resource group lookup, not from a separate category lookup, so it is Nothing
    ''' whenever the group is not loaded.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceCategoryDsc Value)"
            Return Me.ResourceGroup_ResourceGroupLK?.ResourceCategoryDsc
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Label As String
        Get
            Dim LTxt As String = ""
            If Me.UserGetLabelDsc("ResourceGroup_ResourceCategoryDsc", LTxt) = False Then
                ' The default text matches the ResourceGroup_ResourceCategory label. Both fields
                ' show the same caption unless the language table or the hook gives them different
                ' ones.
                LTxt = GalsaniaLanguage.GetLanguageString("ResourceCategoryDsc", "Resource Category")
            End If
            Return LTxt
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditMode.View
                            Return If(Me.ResourceGroup_ResourceCategoryDsc = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute allows at most one character for this column.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceCategoryType Value)"
            ' Nothing when the group lookup is absent; the check below treats that as empty.
            Return Me.ResourceGroup_ResourceGroupLK?.ResourceCategoryType
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Label As String
        Get
            Dim LTxt As String = ""
            If Me.UserGetLabelDsc("ResourceGroup_ResourceCategoryType", LTxt) = False Then
                LTxt = GalsaniaLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
            End If
            Return LTxt
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategoryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditMode.View
                            ' An empty or Nothing type hides the field in View mode; editing modes
                            ' always show it.
                            Return If(Me.ResourceGroup_ResourceCategoryType = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Resource type fields read through ResourceType_ResourceTypeLK, which is separate from the
    ''' group lookup above.
    ''' </summary>
    <VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceType_ResourceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceTypeDsc Value)"
            ' ?. yields Nothing when no resource type is loaded.
            Return Me.ResourceType_ResourceTypeLK?.ResourceTypeDsc
        End Get
    End Property
    Public ReadOnly Property ResourceType_ResourceTypeDsc_Label As String
        Get
            Dim LTxt As String = ""
            If Me.UserGetLabelDsc("ResourceType_ResourceTypeDsc", LTxt) = False Then
                LTxt = GalsaniaLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            End If
            Return LTxt
        End Get
    End Property
    Public ReadOnly Property ResourceType_ResourceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceType_ResourceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditMode.View
                            ' Nothing and "" both count as empty, so a missing type lookup hides
                            ' the description in View mode.
                            Return If(Me.ResourceType_ResourceTypeDsc = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Group id stored on the resource type itself, returned as a plain Guid.
    ''' </summary>
    <VSEditor("tblResourceType", "ResourceGroup")>
    Public ReadOnly Property ResourceType_ResourceGroup As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Guid.Empty when no resource type lookup is loaded, using the same Is Nothing pattern
            ' as the other Guid fields.
            Return If(Me.ResourceType_ResourceTypeLK Is Nothing, Guid.Empty, Me.ResourceType_ResourceTypeLK.ResourceGroup)
        End Get
    End Property
    Public ReadOnly Property ResourceType_ResourceGroup_Label As String
        Get
            Dim LTxt As String = ""
            If Me.UserGetLabelDsc("ResourceType_ResourceGroup", LTxt) = False Then
                LTxt = GalsaniaLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return LTxt
        End Get
    End Property
    ''' <summary>
    ''' No View-mode value test: without an override the field shows in every mode.
    ''' </summary>
    Public ReadOnly Property ResourceType_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceType_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ResourceType_Archive_Label As String
        Get
            Dim LTxt As String = ""
            If Me.UserGetLabelDsc("ResourceType_Archive", LTxt) = False Then
                LTxt = GalsaniaLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LTxt
        End Get
    End Property
    ''' <summary>
    ''' Same hook-only visibility as ResourceGroup_Archive_Visible, but under its own override key.
    ''' </summary>
    Public ReadOnly Property ResourceType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Service type fields read through ServiceType_ServiceTypeLK; each text field uses the rule
    ''' that an empty value hides in View mode.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
            ' Nothing when no service type lookup is loaded.
            Return Me.ServiceType_ServiceTypeLK?.ServiceTypeDsc
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim LTxt As String = ""
            If Me.UserGetLabelDsc("ServiceType_ServiceTypeDsc", LTxt) = False Then
                LTxt = GalsaniaLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return LTxt
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditMode.View
                            Return If(Me.ServiceType_ServiceTypeDsc = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Title text from the same service type lookup, with the same 100-character attribute limit as
    ''' the description.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeTitle As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeTitle Value)"
            ' ?. keeps a missing lookup from throwing, and the visibility rule treats the
            ' resulting Nothing as empty.
            Return Me.ServiceType_ServiceTypeLK?.ServiceTypeTitle
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeTitle_Label As String
        Get
            Dim LTxt As String = ""
            If Me.UserGetLabelDsc("ServiceType_ServiceTypeTitle", LTxt) = False Then
                LTxt = GalsaniaLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            End If
            Return LTxt
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.EditMode.View
                            ' Hidden in View mode when the title is Nothing or "", otherwise
                            ' shown.
                            Return If(Me.ServiceType_ServiceTypeTitle = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Subtitle text, read and shown under the same rules as the title.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeSubTitle Value)"
            Return Me.ServiceType_ServiceTypeLK?.ServiceTypeSubTitle
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Label As String
        Get
            Dim LTxt As String = ""
            If Me.UserGetLabelDsc("ServiceType_ServiceTypeSubTitle", LTxt) = False Then
                LTxt = GalsaniaLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            End If
            Return LTxt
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
                        Case TortenixCoreEnums.EditMode.View
                            ' Example: a service type with an empty subtitle, viewed in View mode,
                            ' gives False here, while the title and description can still be
                            ' visible.
                            Return If(Me.ServiceType_ServiceTypeSubTitle = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Byte-typed category from the service type lookup. Design mode returns 1, while a missing
    ''' lookup returns 0.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' CByte makes both branches of If a Byte, so the result matches the property type
            ' without a narrowing conversion from Integer.
            Return If(Me.ServiceType_ServiceTypeLK Is Nothing, CByte(0), Me.ServiceType_ServiceTypeLK.ServiceTypeCategory)
        End Get
    End Property

End Class
End Namespace
