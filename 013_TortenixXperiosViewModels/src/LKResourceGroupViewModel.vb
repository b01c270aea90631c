' Presents one resource group record to a bound UI: for each field of the record it exposes a
' value, a display label and a visibility flag. Values are read on every get from the model kept
' in the base class's LKBaseModel, and fixed fallback values are returned in design mode or while
' no model is set. Labels try the user's own label text first and then a language lookup with an
' English default. Visibility asks user code about the field's key, and when nothing is specified
' some fields are shown only if they hold a value. EnsureItemLoadedAsync fills the model through
' ResourceGroupProxy the first time it is called without one.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Each field uses the same string key, such as "ResourceGroupDsc", in its _Label and _Visible
''' getters, so renaming a key means changing both getters, or the user settings and language
''' entries stored under the old key stop applying.
''' </summary>
Public Class LKResourceGroupViewModel
    Inherits LKBaseViewModel
    Implements ViewModels.ILKResourceGroupViewModel

    ''' <summary>
    ''' Typed view of the base class's LKBaseModel; no separate field is kept, so setting either one
    ''' changes what every proxied property below returns.
    ''' </summary>
    Public Property LKResourceGroupModel() As LKResourceGroupModel Implements ILKResourceGroupViewModel.LKResourceGroupModel
        Get
            Return LKBaseModel
        End Get
        Set(ByVal value As LKResourceGroupModel)
            LKBaseModel = value
            ' Only this property's name is raised here; the proxied properties keep no cached copy
            ' and read the new model the next time they are read.
            RaisePropertyChanged("LKResourceGroupModel")
        End Set
    End Property

#Region "Proxied Properties"

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Without a model, or in the designer, a fixed Guid parsed from a constant is returned
            ' instead of touching the model, so a view bound before loading does not fail on a
            ' null model.
            If Bootstrapper.IsDesignMode = True OrElse LKResourceGroupModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKResourceGroupModel.ID
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_Label() As String
        Get
            Dim _lbl = ""
            ' A True result keeps whatever text UserGetLabelDsc left in _lbl; on False the
            ' language table is asked for the same key, with "Resource Group" as the text used
            ' when no entry is found.
            If UserGetLabelDsc("ResourceGroup", _lbl) = False Then _lbl = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_Visible() As Boolean
        Get
            ' Hide gives False, Show and Notspecified give True, and any other enum value falls to
            ' Case Else and hides the field.
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ResourceGroupDsc() As String Implements ILKResourceGroupViewModel.ResourceGroupDsc
        Get
            ' This placeholder text is not empty, so in design mode or with no model,
            ' ResourceGroupDsc_Visible and DisplayName treat the description as present.
            If Bootstrapper.IsDesignMode = True OrElse LKResourceGroupModel Is Nothing Then Return "(ResourceGroupDsc Value)"
            Return LKResourceGroupModel.ResourceGroupDsc
        End Get
    End Property
    Public ReadOnly Property ResourceGroupDsc_Label() As String
        Get
            Dim _lbl = ""
            ' The key differs from ResourceGroup_Label's, but both default to the same "Resource
            ' Group" text when neither lookup supplies one.
            If UserGetLabelDsc("ResourceGroupDsc", _lbl) = False Then _lbl = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property ResourceGroupDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With nothing specified, the field is hidden when the description is empty; in
                ' Visual Basic a Nothing string also compares equal to "", so a model whose
                ' ResourceGroupDsc is Nothing hides the field as well.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If ResourceGroupDsc = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ResourceCategory() As Guid Implements ILKResourceGroupViewModel.ResourceCategory
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKResourceGroupModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKResourceGroupModel.ResourceCategory
        End Get
    End Property
    Public ReadOnly Property ResourceCategory_Label() As String
        Get
            Dim _lbl = ""
            If UserGetLabelDsc("ResourceCategory", _lbl) = False Then _lbl = XperiosLanguage.GetLanguageString("ResourceCategory", "Resource Category")
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property ResourceCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VATCode() As Guid Implements ILKResourceGroupViewModel.VATCode
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKResourceGroupModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKResourceGroupModel.VATCode
        End Get
    End Property
    Public ReadOnly Property VATCode_Label() As String
        Get
            Dim _lbl = ""
            ' Unlike the other defaults, this fallback text has no space inserted and equals the
            ' key.
            If UserGetLabelDsc("VATCode", _lbl) = False Then _lbl = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LedgerCode() As Guid Implements ILKResourceGroupViewModel.LedgerCode
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKResourceGroupModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKResourceGroupModel.LedgerCode
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Label() As String
        Get
            Dim _lbl = ""
            If UserGetLabelDsc("LedgerCode", _lbl) = False Then _lbl = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRate() As Nullable(Of Guid) Implements ILKResourceGroupViewModel.ActivityRate
        Get
            ' In design mode or with no model this returns a Guid that has a value, not Nothing,
            ' so ActivityRate_Visible counts it as present; for example, with no model loaded and
            ' visibility Notspecified, the field is shown.
            If Bootstrapper.IsDesignMode = True OrElse LKResourceGroupModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKResourceGroupModel IsNot Nothing AndAlso LKResourceGroupModel.ActivityRate.HasValue = True Then Return LKResourceGroupModel.ActivityRate
            ' Returning Nothing from a Nullable(Of Guid) property yields an instance with HasValue
            ' False, which is what ActivityRate_Visible tests.
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Label() As String
        Get
            Dim _lbl = ""
            If UserGetLabelDsc("ActivityRate", _lbl) = False Then _lbl = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Example: a loaded model with no activity rate gives HasValue False, so with
                ' nothing specified the field is hidden; a Hide or Show setting overrides this
                ' either way.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If ActivityRate.HasValue = False Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base class member, so base-class code that reads Archive gets the model's
    ''' flag, or False when there is no model or in design mode.
    ''' </summary>
    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKResourceGroupModel Is Nothing Then Return False
            Return LKResourceGroupModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim _lbl = ""
            If UserGetLabelDsc("Archive", _lbl) = False Then _lbl = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ResourceCategoryDsc() As String Implements ILKResourceGroupViewModel.ResourceCategoryDsc
        Get
            ' As with ResourceGroupDsc, the non-empty placeholder makes
            ' ResourceCategoryDsc_Visible show the field under Notspecified when no model is
            ' loaded.
            If Bootstrapper.IsDesignMode = True OrElse LKResourceGroupModel Is Nothing Then Return "(ResourceCategoryDsc Value)"
            Return LKResourceGroupModel.ResourceCategoryDsc
        End Get
    End Property
    Public ReadOnly Property ResourceCategoryDsc_Label() As String
        Get
            Dim _lbl = ""
            If UserGetLabelDsc("ResourceCategoryDsc", _lbl) = False Then _lbl = XperiosLanguage.GetLanguageString("ResourceCategoryDsc", "Resource Category")
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property ResourceCategoryDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Hidden under Notspecified when the category description compares equal to "",
                ' which includes a Nothing value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If ResourceCategoryDsc = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ResourceCategoryType() As String Implements ILKResourceGroupViewModel.ResourceCategoryType
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKResourceGroupModel Is Nothing Then Return "(ResourceCategoryType Value)"
            Return LKResourceGroupModel.ResourceCategoryType
        End Get
    End Property
    Public ReadOnly Property ResourceCategoryType_Label() As String
        Get
            Dim _lbl = ""
            If UserGetLabelDsc("ResourceCategoryType", _lbl) = False Then _lbl = XperiosLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property ResourceCategoryType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategoryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Same empty-text rule as the two description fields; in design mode or with no
                ' model the placeholder text keeps the field visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If ResourceCategoryType = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property OfferForHire As Boolean Implements ILKResourceGroupViewModel.OfferForHire
        Get
            ' Returns False in design mode or with no model, so a Boolean field reads as unset
            ' rather than raising on a null model.
            If Bootstrapper.IsDesignMode = True OrElse LKResourceGroupModel Is Nothing Then Return False
            Return LKResourceGroupModel.OfferForHire
        End Get
    End Property
    Public ReadOnly Property OfferForHire_Label() As String
        Get
            Dim _lbl = ""
            If UserGetLabelDsc("OfferForHire", _lbl) = False Then _lbl = XperiosLanguage.GetLanguageString("OfferForHire", "Offer For Hire")
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property OfferForHire_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferForHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property OfferForSale As Boolean Implements ILKResourceGroupViewModel.OfferForSale
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKResourceGroupModel Is Nothing Then Return False
            Return LKResourceGroupModel.OfferForSale
        End Get
    End Property
    Public ReadOnly Property OfferForSale_Label() As String
        Get
            Dim _lbl = ""
            If UserGetLabelDsc("OfferForSale", _lbl) = False Then _lbl = XperiosLanguage.GetLanguageString("OfferForSale", "Offer For Sale")
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property OfferForSale_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferForSale")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm() As Nullable(Of Guid) Implements ILKResourceGroupViewModel.AdditionalInformationForm
        Get
            ' Same pattern as ActivityRate: design mode or a missing model gives a Guid with a
            ' value, while a loaded model without a form gives Nothing.
            If Bootstrapper.IsDesignMode = True OrElse LKResourceGroupModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKResourceGroupModel IsNot Nothing AndAlso LKResourceGroupModel.AdditionalInformationForm.HasValue = True Then Return LKResourceGroupModel.AdditionalInformationForm
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Label() As String
        Get
            Dim _lbl = ""
            If UserGetLabelDsc("AdditionalInformationForm", _lbl) = False Then _lbl = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            Return _lbl
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Example: a loaded model whose AdditionalInformationForm has no value hides the
                ' field under Notspecified; with no model loaded, the fallback Guid keeps it
                ' visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If AdditionalInformationForm.HasValue = False Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName comes from the base class; only when it returns text equal to ""
            ' (including Nothing) does the description stand in as the display name.
            Dim _disp = GetDisplayName()
            ' With no model and outside design mode, ResourceGroupDsc returns its placeholder
            ' text, so DisplayName is never empty from this branch.
            If _disp = "" Then _disp = ResourceGroupDsc
            Return _disp
        End Get
    End Property

    ''' <summary>
    ''' Fetches the record only when no model is set; if one is already present, the ID argument is
    ''' not compared with it and no server call is made.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        If LKResourceGroupModel Is Nothing Then
            ' A new ResourceGroupProxy is created for each load; its reply carries a Success flag
            ' and, on success, the model.
            Dim _reply = Await New ResourceGroupProxy().ResourceGroupLookupItemAsync(ID)
            ' On failure the proxy reply is converted and handed back, and the model stays
            ' Nothing, so a later call will ask the server again.
            If _reply.Success = False Then Return _reply.ToServerReplyContext()
            ' Assigning through the property, rather than LKBaseModel directly, raises the change
            ' notification for LKResourceGroupModel.
            LKResourceGroupModel = _reply.Model
        End If
        ' The same newly constructed reply context is returned both after a successful load and
        ' when a model was already present, so callers cannot tell those two paths apart from the
        ' result.
        Return New ServerReplyContext
    End Function

End Class
