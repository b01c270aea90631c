Imports System.ComponentModel
Imports Tortenix.Core.Company
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices.Company
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.Company
Imports Tortenix.Xperios.Models.CRM
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.Web.HttpUtility

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region "ResourceTypeLK inherited"
#Region "ResourceType_ResourceTypeDsc"

    Public ReadOnly Property ResourceType_ResourceTypeDsc_Visible As Boolean
        Get
            ' Invisible and Visible returned by user code override everything else. Dynamic hides
            ' the field only in read mode when it has no text, and in edit mode it is always
            ' shown. Any other result falls through to the final Return False and hides the field.
            Select Case UserCodeCheckVisibility("ResourceType_ResourceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' In Visual Basic a Nothing string compares equal to "", so the field is
                        ' also hidden in read mode when no resource type lookup is loaded.
                        If ResourceType_ResourceTypeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
            ' Only reached for a visibility result that none of the cases handle.
            Return False
        End Get
    End Property

#End Region


#Region "ResourceType_ResourceGroup"

    <VSEditor("tblResourceType", "ResourceGroup")>
    Public ReadOnly Property ResourceType_ResourceGroup As Guid
        Get
            ' Design mode returns fixed placeholder values so the designer can render without a
            ' loaded lookup.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ResourceType_ResourceTypeLK?.ResourceGroup
        End Get
    End Property

    Public ReadOnly Property ResourceType_ResourceGroup_Label As String
        Get
            Dim ReturnValue = ""
            ' A user-defined caption wins. Otherwise the localised string for the key is used,
            ' with the given English text as the fallback when no translation exists.
            If Not UserGetLabelDsc("ResourceType_ResourceGroup", ReturnValue) Then
                ReturnValue = GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ResourceType_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceType_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    ' Read mode adds no condition for this field, so Dynamic shows it in every
                    ' view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "ResourceType_Archive"

    <VSEditor("tblResourceType", "Archive")>
    Public ReadOnly Property ResourceType_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ResourceType_ResourceTypeLK?.Archive
        End Get
    End Property

    Public ReadOnly Property ResourceType_Archive_Label As String
        Get
            Dim ReturnValue = ""
            If Not UserGetLabelDsc("ResourceType_Archive", ReturnValue) Then
                ReturnValue = GetLanguageString("Archive", "Archive")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ResourceType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#End Region


#Region "ServiceTypeLK inherited"
#Region "ServiceType_ServiceTypeLK"

    ''' <summary>
    ''' Holds the last lookup item found for ServiceType. The getter replaces it when its ID no
    ''' longer matches.
    ''' </summary>
    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel

    ''' <summary>
    ''' Resolves the service type lookup item for ServiceType. Every ServiceType_* value below is
    ''' read through it.
    ''' </summary>
    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            ' When the parent collection belongs to a ServiceTypeViewModel, that model's own
            ' lookup is returned directly, and neither the cached field nor the ServiceType ID is
            ' consulted.
            If ParentCollection?.ParentUpdateableViewModel?.GetType Is GetType(ServiceTypeViewModel) Then Return CType(ParentCollection.ParentUpdateableViewModel, ServiceTypeViewModel).LKServiceTypeViewModel
            ' Inside a collection the candidates come from the collection's ServiceTypeLK list.
            ' With no list there is nothing to match, so Nothing is returned and the cached field
            ' is left as it is.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ServiceTypeLK Is Nothing Then Return Nothing
            ' Outside a collection, this view model's own ServiceTypeLK list is searched instead.
            If ParentCollection Is Nothing AndAlso ServiceTypeLK Is Nothing Then Return Nothing
            ' The cached item is reused only while its ID still equals ServiceType, so changing
            ' ServiceType forces a fresh search on the next read.
            If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
                If ParentCollection IsNot Nothing Then
                    For Each item In ParentCollection.ServiceTypeLK
                        ' Exit For means the first item with a matching ID wins if the list holds
                        ' duplicates.
                        If item.ID = ServiceType Then
                            m_ServiceType_ServiceTypeLK = item
                            Exit For
                        End If
                    Next
                Else
                    For Each item In ServiceTypeLK
                        If item.ID = ServiceType Then
                            m_ServiceType_ServiceTypeLK = item
                            Exit For
                        End If
                    Next
                End If

            End If
            Return m_ServiceType_ServiceTypeLK
        End Get
        Set(ByVal Value As LKServiceTypeViewModel)
            ' The field is stored before the comparison, so the check below compares ServiceType
            ' against the new item's ID.
            m_ServiceType_ServiceTypeLK = Value
            ' Assigning Nothing, or an item whose ID already equals ServiceType, leaves
            ' ServiceType and the modified flags untouched. After assigning Nothing, the next get
            ' searches by ServiceType again.
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                ServiceType = m_ServiceType_ServiceTypeLK.ID
                ' An attached item reports its change through the parent collection, and a
                ' detached one marks itself as modified.
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

#End Region


    Public ReadOnly Property ServiceType_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Returns Nothing when no service type lookup is resolved.
            Return ServiceType_ServiceTypeLK?.DisplayName
        End Get
    End Property


#Region "ServiceType_ServiceTypeDsc"

    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
            Return ServiceType_ServiceTypeLK?.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim ReturnValue = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeDsc", ReturnValue) Then
                ReturnValue = GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' The same Nothing-equals-empty rule applies, so a missing service type
                        ' lookup hides the description in read mode.
                        If ServiceType_ServiceTypeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_ServiceTypeCategory"

    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.ServiceTypeCategory
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            Dim ReturnValue = ""
            If Not UserGetFormattedValue("ServiceType_ServiceTypeCategory", ReturnValue) Then
                ' A value from UserGetFormattedValue takes priority. Otherwise the category byte
                ' is matched against the keys of ServiceTypeCategoryEnum to get its display text.
                ' The sort by text only matters if several entries share a key.
                ReturnValue = CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum).OrderBy(Function(z) z.Value).Where(Function(x) x.Key = ServiceType_ServiceTypeCategory).FirstOrDefault.Value
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim ReturnValue = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeCategory", ReturnValue) Then
                ReturnValue = GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_ServiceTypeFullDsc"

    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeFullDsc Value)"
            Return ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
        Get
            Dim ReturnValue = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", ReturnValue) Then
                ReturnValue = GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If ServiceType_ServiceTypeFullDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_LedgerCode"

    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property ServiceType_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.LedgerCode
        End Get
    End Property

    Public ReadOnly Property ServiceType_LedgerCode_Label As String
        Get
            Dim ReturnValue = ""
            If Not UserGetLabelDsc("ServiceType_LedgerCode", ReturnValue) Then
                ReturnValue = GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_Department"

    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.Department
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim ReturnValue = ""
            If Not UserGetLabelDsc("ServiceType_Department", ReturnValue) Then
                ReturnValue = GetLanguageString("Department", "Department")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' Department is a nullable Guid, so emptiness is tested with Is Nothing. A
                        ' service type without a department, or no lookup at all, hides it in read
                        ' mode.
                        If ServiceType_Department Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_TermsAndConditionsURL"

    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TermsAndConditionsURL Value)"
            Return ServiceType_ServiceTypeLK?.TermsAndConditionsURL
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim ReturnValue = ""
            If Not UserGetLabelDsc("ServiceType_TermsAndConditionsURL", ReturnValue) Then
                ReturnValue = GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' The URL, terms, email and phone fields all follow the same read-mode
                        ' rule: they are hidden when blank or when no lookup is resolved.
                        If ServiceType_TermsAndConditionsURL = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_TermsAndConditions"

    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_TermsAndConditions As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TermsAndConditions Value)"
            Return ServiceType_ServiceTypeLK?.TermsAndConditions
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
        Get
            Dim ReturnValue = ""
            If Not UserGetLabelDsc("ServiceType_TermsAndConditions", ReturnValue) Then
                ReturnValue = GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If ServiceType_TermsAndConditions = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_FromEmail"

    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_FromEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FromEmail Value)"
            Return ServiceType_ServiceTypeLK?.FromEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Label As String
        Get
            Dim ReturnValue = ""
            If Not UserGetLabelDsc("ServiceType_FromEmail", ReturnValue) Then
                ReturnValue = GetLanguageString("FromEmail", "From Email")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If ServiceType_FromEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_ReplyEmail"

    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ReplyEmail Value)"
            Return ServiceType_ServiceTypeLK?.ReplyEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_ReplyEmail_Label As String
        Get
            Dim ReturnValue = ""
            If Not UserGetLabelDsc("ServiceType_ReplyEmail", ReturnValue) Then
                ReturnValue = GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If ServiceType_ReplyEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_EnquiryTelNo"

    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EnquiryTelNo Value)"
            Return ServiceType_ServiceTypeLK?.EnquiryTelNo
        End Get
    End Property

    Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
        Get
            Dim ReturnValue = ""
            If Not UserGetLabelDsc("ServiceType_EnquiryTelNo", ReturnValue) Then
                ReturnValue = GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If ServiceType_EnquiryTelNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_OfferDiscountCodes"

    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.OfferDiscountCodes
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim ReturnValue = ""
            If Not UserGetLabelDsc("ServiceType_OfferDiscountCodes", ReturnValue) Then
                ReturnValue = GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_DaysOffersOpen"

    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property ServiceType_DaysOffersOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.DaysOffersOpen
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
        Get
            Dim ReturnValue = ""
            If Not UserGetLabelDsc("ServiceType_DaysOffersOpen", ReturnValue) Then
                ReturnValue = GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "ServiceType_OfferOpenPeriodText"

    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(OfferOpenPeriodText Value)"
            Return ServiceType_ServiceTypeLK?.OfferOpenPeriodText
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label As String
        Get
            Dim ReturnValue = ""
            If Not UserGetLabelDsc("ServiceType_OfferOpenPeriodText", ReturnValue) Then
                ReturnValue = GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If
            Return ReturnValue
        End Get
    End Property

#End Region


#End Region

End Class
