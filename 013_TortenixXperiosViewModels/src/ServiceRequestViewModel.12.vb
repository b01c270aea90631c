' Exposes read-only fields from two lookup records tied to a service request, a resource group and
' a service type, each with a label and a visibility flag for a form. Each value getter skips data
' access in design mode, then reads the current lookup item and returns one of its members, or the
' type's default when no item is loaded. Label getters let the user hook supply text first and
' fall back to the language table. Visibility getters let the user hook decide first and fall back
' to the current ViewMode, where Create hides some fields whose value is empty. There are no
' setters, and nothing is cached.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ServiceRequestViewModel

#Region "tblResourceGroup Properties"

    ' tblResourceGroup_Properties

    <VSEditor("tblResourceGroup", "VATCode")>
    Public ReadOnly Property ResourceGroup_VATCode As Guid
        Get
            ' In design mode the getter returns a fixed value and never reads
            ' ResourceGroup_ResourceGroupLK, so a designer can render the field with no lookup
            ' data loaded. Every value getter in this file starts with this same check.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The lookup item is fetched again on every read. Nothing is cached, so the returned
            ' value follows whatever item ResourceGroup_ResourceGroupLK currently returns.
            Dim LKItem = ResourceGroup_ResourceGroupLK
            ' Guid is a structure, so Return Nothing here gives the default Guid rather than a
            ' null. Callers of this property cannot get Nothing back, unlike the Guid? properties
            ' further down.
            If LKItem Is Nothing Then        ' MySource: tblResourceGroup, MyProperty: VATCode
                Return Nothing
            End If

            Return LKItem.VATCode
        End Get
    End Property

    ''' <summary>
    ''' Label text comes from two sources in order: the user label hook, keyed by this property's
    ''' prefixed name, and then the language table, keyed by the bare column name.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_VATCode_Label As String
        Get
            Dim strLabel As String = ""
            ' The hook key carries the ResourceGroup_ prefix. That lets an override target this
            ' field without touching the ServiceType field that shares the same column name.
            If Not UserGetLabelDsc("ResourceGroup_VATCode", strLabel) Then
                ' This runs only when the hook reports False. The first argument is the language
                ' key and the second is the text paired with it.
                strLabel = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' The visibility decision has two levels. The user hook's verdict wins outright. Only when it
    ''' is Notspecified does the current ViewMode decide.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_VATCode_Visible As Boolean
        Get
            ' The result is switched on directly, so the hook is called once per read and every
            ' branch below works on that single answer.
            Select Case UserCodeCheckVisibility("ResourceGroup_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' This is the only path that looks at ViewMode. Hide and Show from the hook
                ' short-circuit it entirely.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Value Checking based on ViewMode
                    Select Case Me.ViewMode                 ' MySource: tblResourceGroup, MyProperty: VATCode
                        ' For VATCode every view mode returns True, so in practice the field is
                        ' hidden only when the hook says Hide or returns a value outside the three
                        ' named cases.
                        Case ViewModeEnum.Create
                            ' Create handler
                            Return True
                        Case ViewModeEnum.Edit
                            ' Edit handler
                            Return True
                        Case ViewModeEnum.View
                            ' View handler
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any hook result other than Hide, Show or Notspecified lands here and hides the
                ' field. Adding a new enum member will therefore hide fields until it is handled.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same flow as ResourceGroup_VATCode: design-mode shortcut, lookup read, then the member of
    ''' the loaded item.
    ''' </summary>
    <VSEditor("tblResourceGroup", "LedgerCode")>
    Public ReadOnly Property ResourceGroup_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim LKItem = ResourceGroup_ResourceGroupLK
            If LKItem Is Nothing Then        ' MySource: tblResourceGroup, MyProperty: LedgerCode
                ' As with VATCode, a missing lookup item gives the default Guid, because the
                ' property type is not nullable.
                Return Nothing
            End If

            Return LKItem.LedgerCode
        End Get
    End Property

    ''' <summary>
    ''' The language key LedgerCode is also used by ServiceType_LedgerCode_Label. Both fields
    ''' therefore show the same text unless the hook overrides one of them by its prefixed name.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_LedgerCode_Label As String
        Get
            Dim strLabel As String = ""
            ' This key differs from the ServiceType one only by prefix. A hook override for
            ' ResourceGroup_LedgerCode changes this label alone.
            If Not UserGetLabelDsc("ResourceGroup_LedgerCode", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' No mode-specific rule applies to LedgerCode. Edit, View, Create and any other mode all
    ''' return True when the hook is Notspecified.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Value Checking based on ViewMode
                    Select Case Me.ViewMode                 ' MySource: tblResourceGroup, MyProperty: LedgerCode
                        Case ViewModeEnum.Create
                            ' Create handler
                            Return True
                        Case ViewModeEnum.Edit
                            ' Edit handler
                            Return True
                        Case ViewModeEnum.View
                            ' View handler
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
    ''' The property type is Guid?, so, unlike VATCode and LedgerCode, a missing lookup item or an
    ''' unset rate can come back as Nothing.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ActivityRate")>
    Public ReadOnly Property ResourceGroup_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The parsed Guid is wrapped into the nullable return type. In design mode the
                ' value is therefore never Nothing, and the Create-mode check in the Visible
                ' getter shows the field.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim LKItem = ResourceGroup_ResourceGroupLK
            If LKItem Is Nothing Then        ' MySource: tblResourceGroup, MyProperty: ActivityRate
                ' Here Nothing stays a real null, because the return type is nullable. The Visible
                ' getter relies on this to detect a missing rate.
                Return Nothing
            End If

            ' This passes the item's ActivityRate through unchanged. If that member is itself
            ' nullable and unset, the result is Nothing as well.
            Return LKItem.ActivityRate
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ActivityRate_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ResourceGroup_ActivityRate", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' This is one of the visibility getters whose Create branch depends on the field's own value.
    ''' It calls ResourceGroup_ActivityRate, which in turn reads the lookup item again.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Value Checking based on ViewMode
                    Select Case Me.ViewMode                 ' MySource: tblResourceGroup, MyProperty: ActivityRate
                        ' In Create mode the field shows only when a rate is present. For example,
                        ' a lookup item with no ActivityRate gives Nothing, so this returns False.
                        ' A loaded rate passes the check and returns True.
                        Case ViewModeEnum.Create
                            ' Create handler
                            If ResourceGroup_ActivityRate Is Nothing Then
                                Return False
                            End If
                            Return True
                        ' Edit and View skip the null check, so an empty ActivityRate is still
                        ' shown outside Create mode.
                        Case ViewModeEnum.Edit
                            ' Edit handler
                            Return True
                        Case ViewModeEnum.View
                            ' View handler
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
    ''' The property type is Boolean, so the design-mode value and the missing-item value are both
    ''' False.
    ''' </summary>
    <VSEditor("tblResourceGroup", "OfferForHire")>
    Public ReadOnly Property ResourceGroup_OfferForHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim LKItem = ResourceGroup_ResourceGroupLK
            If LKItem Is Nothing Then        ' MySource: tblResourceGroup, MyProperty: OfferForHire
                ' Return Nothing in a Boolean property yields False. A missing lookup item and an
                ' item with OfferForHire set to False therefore look the same to callers.
                Return Nothing
            End If

            Return LKItem.OfferForHire
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_OfferForHire_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ResourceGroup_OfferForHire", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("OfferForHire", "Offer For Hire")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' OfferForHire has no value-based rule. Once the hook returns Notspecified, every view mode
    ''' shows the field.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_OfferForHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_OfferForHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Value Checking based on ViewMode
                    Select Case Me.ViewMode                 ' MySource: tblResourceGroup, MyProperty: OfferForHire
                        Case ViewModeEnum.Create
                            ' Create handler
                            Return True
                        Case ViewModeEnum.Edit
                            ' Edit handler
                            Return True
                        Case ViewModeEnum.View
                            ' View handler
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
    ''' Mirrors OfferForHire: design mode returns False, and otherwise the loaded item's flag is
    ''' returned.
    ''' </summary>
    <VSEditor("tblResourceGroup", "OfferForSale")>
    Public ReadOnly Property ResourceGroup_OfferForSale As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim LKItem = ResourceGroup_ResourceGroupLK
            If LKItem Is Nothing Then        ' MySource: tblResourceGroup, MyProperty: OfferForSale
                ' As with OfferForHire, Nothing converts to False for a Boolean return, so callers
                ' cannot tell that no item was loaded.
                Return Nothing
            End If

            Return LKItem.OfferForSale
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_OfferForSale_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ResourceGroup_OfferForSale", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("OfferForSale", "Offer For Sale")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Like OfferForHire, this getter never looks at the field's value. Its only way to hide the
    ''' field is through the hook.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_OfferForSale_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_OfferForSale")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Value Checking based on ViewMode
                    Select Case Me.ViewMode                 ' MySource: tblResourceGroup, MyProperty: OfferForSale
                        Case ViewModeEnum.Create
                            ' Create handler
                            Return True
                        Case ViewModeEnum.Edit
                            ' Edit handler
                            Return True
                        Case ViewModeEnum.View
                            ' View handler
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
    ''' Nullable like ActivityRate. Its Visible getter hides the field in Create mode when the value
    ''' is Nothing.
    ''' </summary>
    <VSEditor("tblResourceGroup", "AdditionalInformationForm")>
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim LKItem = ResourceGroup_ResourceGroupLK
            If LKItem Is Nothing Then        ' MySource: tblResourceGroup, MyProperty: AdditionalInformationForm
                ' This stays null for a missing item, and the Create-mode rule below turns that
                ' into a hidden field.
                Return Nothing
            End If

            Return LKItem.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ResourceGroup_AdditionalInformationForm", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Same shape as ResourceGroup_ActivityRate_Visible. Only the Create branch inspects the value.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Value Checking based on ViewMode
                    Select Case Me.ViewMode                 ' MySource: tblResourceGroup, MyProperty: AdditionalInformationForm
                        ' In Create mode with no form assigned, the field is hidden. With a GUID
                        ' present, including the design-mode value, it is shown.
                        Case ViewModeEnum.Create
                            ' Create handler
                            If ResourceGroup_AdditionalInformationForm Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case ViewModeEnum.Edit
                            ' Edit handler
                            Return True
                        Case ViewModeEnum.View
                            ' View handler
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
    ''' Archive has a label and a visibility flag here but no value getter of its own, so neither
    ''' getter reads the lookup item.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Archive_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ResourceGroup_Archive", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' The visibility rule does not depend on any Archive value. With the hook at Notspecified,
    ''' every mode returns True.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Value Checking based on ViewMode
                    Select Case Me.ViewMode                 ' MySource: tblResourceGroup, MyProperty: Archive
                        ' Create shows the field unconditionally, unlike the fields whose Create
                        ' branch tests their value.
                        Case ViewModeEnum.Create
                            ' Create handler
                            Return True
                        Case ViewModeEnum.Edit
                            ' Edit handler
                            Return True
                        Case ViewModeEnum.View
                            ' View handler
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
    ''' The attribute names a different table, but the value is still read from
    ''' ResourceGroup_ResourceGroupLK, so that one item carries the category fields as well.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode text is returned in place of lookup data. It is not empty, so
                ' the Create-mode check in the Visible getter shows the field in the designer.
                Return "(ResourceCategoryDsc Value)"
            End If

            Dim LKItem = ResourceGroup_ResourceGroupLK
            If LKItem Is Nothing Then        ' MySource: tblResourceCategory, MyProperty: ResourceCategoryDsc
                ' For a String return this gives a null reference. The Visible getter's comparison
                ' with an empty string still treats it as empty.
                Return Nothing
            End If

            Return LKItem.ResourceCategoryDsc
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ResourceGroup_ResourceCategoryDsc", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ResourceCategoryDsc", "Resource Category")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' A Create-mode emptiness check on a string field. Both Nothing and an empty description hide
    ''' the field.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Value Checking based on ViewMode
                    Select Case Me.ViewMode                 ' MySource: tblResourceCategory, MyProperty: ResourceCategoryDsc
                        ' VB's = operator on strings treats Nothing as equal to an empty string. A
                        ' missing lookup item (Nothing) and a blank description both return False
                        ' here. For example, "Tools" is not equal, so the field shows.
                        Case ViewModeEnum.Create
                            ' Create handler
                            If Me.ResourceGroup_ResourceCategoryDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case ViewModeEnum.Edit
                            ' Edit handler
                            Return True
                        Case ViewModeEnum.View
                            ' View handler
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
    ''' MaxLength:=1 is the only length of one in this file. The value is still returned exactly as
    ''' the lookup item holds it, with no trimming here.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceCategoryType Value)"
            End If

            Dim LKItem = ResourceGroup_ResourceGroupLK
            If LKItem Is Nothing Then        ' MySource: tblResourceCategory, MyProperty: ResourceCategoryType
                ' A missing item gives Nothing, which the Create-mode check below treats the same
                ' as an empty type.
                Return Nothing
            End If

            Return LKItem.ResourceCategoryType
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ResourceGroup_ResourceCategoryType", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
            End If
            Return strLabel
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
                    ' Value Checking based on ViewMode
                    Select Case Me.ViewMode                 ' MySource: tblResourceCategory, MyProperty: ResourceCategoryType
                        ' The Create rule matches ResourceCategoryDsc. An empty or missing type
                        ' code hides the field, and any non-empty code shows it.
                        Case ViewModeEnum.Create
                            ' Create handler
                            If Me.ResourceGroup_ResourceCategoryType = "" Then
                                Return False
                            End If
                            Return True
                        Case ViewModeEnum.Edit
                            ' Edit handler
                            Return True
                        Case ViewModeEnum.View
                            ' View handler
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

#Region "tblServiceType Properties"

    ' tblServiceType_Properties

    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            ' Every property in this region reads ServiceType_ServiceTypeLK instead of the
            ' resource group lookup. Otherwise the flow is the same as above: design-mode
            ' shortcut, null guard, member read.
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            End If

            ' The service type lookup is also fetched afresh per read, so each property reflects
            ' the item current at that moment.
            Dim LKItem = ServiceType_ServiceTypeLK
            If LKItem Is Nothing Then        ' MySource: tblServiceType, MyProperty: ServiceTypeDsc
                Return Nothing
            End If

            Return LKItem.ServiceTypeDsc
        End Get
    End Property

    ''' <summary>
    ''' The language key is ServiceTypeDsc and the override key is ServiceType_ServiceTypeDsc. The
    ''' two differ, so a hook and a language entry can both exist without clashing.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeDsc", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return strLabel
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
                    ' Value Checking based on ViewMode
                    Select Case Me.ViewMode                 ' MySource: tblServiceType, MyProperty: ServiceTypeDsc
                        ' Both a null and an empty description fail this test, so in Create mode a
                        ' service type without a description does not show the field.
                        Case ViewModeEnum.Create
                            ' Create handler
                            If Me.ServiceType_ServiceTypeDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case ViewModeEnum.Edit
                            ' Edit handler
                            Return True
                        Case ViewModeEnum.View
                            ' View handler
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
    ''' Same flow as ServiceType_ServiceTypeDsc, returning the item's title string.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeTitle As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeTitle Value)"
            End If

            Dim LKItem = ServiceType_ServiceTypeLK
            If LKItem Is Nothing Then        ' MySource: tblServiceType, MyProperty: ServiceTypeTitle
                ' A null title here later counts as empty in the Create-mode visibility test.
                Return Nothing
            End If

            Return LKItem.ServiceTypeTitle
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeTitle_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeTitle", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            End If
            Return strLabel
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
                    ' Value Checking based on ViewMode
                    Select Case Me.ViewMode                 ' MySource: tblServiceType, MyProperty: ServiceTypeTitle
                        ' The title is hidden in Create mode when empty or missing. Edit and View
                        ' show it regardless.
                        Case ViewModeEnum.Create
                            ' Create handler
                            If Me.ServiceType_ServiceTypeTitle = "" Then
                                Return False
                            End If
                            Return True
                        Case ViewModeEnum.Edit
                            ' Edit handler
                            Return True
                        Case ViewModeEnum.View
                            ' View handler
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
    ''' Same flow again, for the sub-title member of the service type item.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeSubTitle Value)"
            End If

            Dim LKItem = ServiceType_ServiceTypeLK
            If LKItem Is Nothing Then        ' MySource: tblServiceType, MyProperty: ServiceTypeSubTitle
                Return Nothing
            End If

            Return LKItem.ServiceTypeSubTitle
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeSubTitle", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            End If
            Return strLabel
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
                    ' Value Checking based on ViewMode
                    Select Case Me.ViewMode                 ' MySource: tblServiceType, MyProperty: ServiceTypeSubTitle
                        ' The Create-mode rule hides an empty sub-title. For example, a service
                        ' type whose sub-title is blank gets no sub-title field on a new request.
                        Case ViewModeEnum.Create
                            ' Create handler
                            If Me.ServiceType_ServiceTypeSubTitle = "" Then
                                Return False
                            End If
                            Return True
                        Case ViewModeEnum.Edit
                            ' Edit handler
                            Return True
                        Case ViewModeEnum.View
                            ' View handler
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
    ''' The property type is Byte. Design mode returns 1, and a missing item returns 0, because
    ''' Nothing converts to the numeric default.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim LKItem = ServiceType_ServiceTypeLK
            If LKItem Is Nothing Then        ' MySource: tblServiceType, MyProperty: ServiceTypeCategory
                ' Return Nothing in a Byte property yields 0. The Formatted getter then looks up
                ' key 0 in the enum list.
                Return Nothing
            End If

            Return LKItem.ServiceTypeCategory
        End Get
    End Property

    ''' <summary>
    ''' Turns the raw category byte into display text. The user formatting hook is tried first, and
    ''' then a lookup in the enum's key/value list.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            Dim strFormat As String = ""
            ' When the hook declines, the enum list is sorted by its display value, filtered to
            ' the entry whose key equals ServiceType_ServiceTypeCategory, and the first match's
            ' Value is taken. For example, category 1 selects the entry with key 1. If several
            ' entries shared a key, the sort would pick the one with the lowest Value.
            If Not UserGetFormattedValue("ServiceType_ServiceTypeCategory", strFormat) Then
                ' Enum Handler
                strFormat = CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)().
                    OrderBy(Function(x) x.Value).
                    Where(Function(x) x.Key = ServiceType_ServiceTypeCategory).FirstOrDefault().Value
            End If
            ' This returns either the hook's text or the enum text. The hook's verdict is checked
            ' only once per read.
            Return strFormat
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeCategory", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' The category has no value-based rule, so a category of 0 from a missing item is still shown
    ''' in Create mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Value Checking based on ViewMode
                    Select Case Me.ViewMode                 ' MySource: tblServiceType, MyProperty: ServiceTypeCategory
                        Case ViewModeEnum.Create
                            ' Create handler
                            Return True
                        Case ViewModeEnum.Edit
                            ' Edit handler
                            Return True
                        Case ViewModeEnum.View
                            ' View handler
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
    ''' MaxLength:=10000 allows a long text. The getter returns it whole, and only the Create rule
    ''' below looks at its content.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeFullDsc Value)"
            End If

            Dim LKItem = ServiceType_ServiceTypeLK
            If LKItem Is Nothing Then        ' MySource: tblServiceType, MyProperty: ServiceTypeFullDsc
                ' A missing item gives Nothing, which the Create-mode comparison treats as empty.
                Return Nothing
            End If

            Return LKItem.ServiceTypeFullDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            End If
            Return strLabel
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
                    ' Value Checking based on ViewMode
                    Select Case Me.ViewMode                 ' MySource: tblServiceType, MyProperty: ServiceTypeFullDsc
                        ' Create mode hides an empty or missing full description. The other modes
                        ' show it even when it is blank.
                        Case ViewModeEnum.Create
                            ' Create handler
                            If Me.ServiceType_ServiceTypeFullDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case ViewModeEnum.Edit
                            ' Edit handler
                            Return True
                        Case ViewModeEnum.View
                            ' View handler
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
    ''' Same source member name as ResourceGroup_LedgerCode, but read from the service type item,
    ''' and non-nullable like that one.
    ''' </summary>
    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property ServiceType_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim LKItem = ServiceType_ServiceTypeLK
            If LKItem Is Nothing Then        ' MySource: tblServiceType, MyProperty: LedgerCode
                ' Guid is a structure, so Nothing becomes the default Guid here as well, never a
                ' null.
                Return Nothing
            End If

            Return LKItem.LedgerCode
        End Get
    End Property

    Public ReadOnly Property ServiceType_LedgerCode_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ServiceType_LedgerCode", strLabel) Then
                ' Shares the LedgerCode language key with ResourceGroup_LedgerCode_Label.
                ' Per-field text differences must come from the hook keys.
                strLabel = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' No value check: with the hook at Notspecified, the ledger code shows in every mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Value Checking based on ViewMode
                    Select Case Me.ViewMode                 ' MySource: tblServiceType, MyProperty: LedgerCode
                        Case ViewModeEnum.Create
                            ' Create handler
                            Return True
                        Case ViewModeEnum.Edit
                            ' Edit handler
                            Return True
                        Case ViewModeEnum.View
                            ' View handler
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
    ''' Nullable, like the ActivityRate and AdditionalInformationForm properties, so an unassigned
    ''' department reaches the Visible getter as Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim LKItem = ServiceType_ServiceTypeLK
            If LKItem Is Nothing Then        ' MySource: tblServiceType, MyProperty: Department
                ' Stays a true null, because the return type is Guid?.
                Return Nothing
            End If

            Return LKItem.Department
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ServiceType_Department", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return strLabel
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
                    ' Value Checking based on ViewMode
                    Select Case Me.ViewMode                 ' MySource: tblServiceType, MyProperty: Department
                        ' In Create mode a service type with no department hides this field. The
                        ' design-mode GUID is non-null, so the designer shows it.
                        Case ViewModeEnum.Create
                            ' Create handler
                            If ServiceType_Department Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case ViewModeEnum.Edit
                            ' Edit handler
                            Return True
                        Case ViewModeEnum.View
                            ' View handler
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
    ''' Returns the URL string as stored on the item. Its length bound comes only from the attribute
    ''' argument, with no check here.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TermsAndConditionsURL Value)"
            End If

            Dim LKItem = ServiceType_ServiceTypeLK
            If LKItem Is Nothing Then        ' MySource: tblServiceType, MyProperty: TermsAndConditionsURL
                Return Nothing
            End If

            Return LKItem.TermsAndConditionsURL
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ServiceType_TermsAndConditionsURL", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return strLabel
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
                    ' Value Checking based on ViewMode
                    Select Case Me.ViewMode                 ' MySource: tblServiceType, MyProperty: TermsAndConditionsURL
                        ' The same Nothing-or-empty test: in Create mode, no URL means no field.
                        Case ViewModeEnum.Create
                            ' Create handler
                            If Me.ServiceType_TermsAndConditionsURL = "" Then
                                Return False
                            End If
                            Return True
                        Case ViewModeEnum.Edit
                            ' Edit handler
                            Return True
                        Case ViewModeEnum.View
                            ' View handler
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
    ''' The terms text follows the same flow as the other long text field, with the same MaxLength
    ''' of 10000.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_TermsAndConditions As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TermsAndConditions Value)"
            End If

            Dim LKItem = ServiceType_ServiceTypeLK
            If LKItem Is Nothing Then        ' MySource: tblServiceType, MyProperty: TermsAndConditions
                Return Nothing
            End If

            Return LKItem.TermsAndConditions
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ServiceType_TermsAndConditions", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Value Checking based on ViewMode
                    Select Case Me.ViewMode                 ' MySource: tblServiceType, MyProperty: TermsAndConditions
                        ' In Create mode the terms field appears only when the service type
                        ' carries terms text.
                        Case ViewModeEnum.Create
                            ' Create handler
                            If Me.ServiceType_TermsAndConditions = "" Then
                                Return False
                            End If
                            Return True
                        Case ViewModeEnum.Edit
                            ' Edit handler
                            Return True
                        Case ViewModeEnum.View
                            ' View handler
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
    ''' Returns the service type's FromEmail string unchanged, or Nothing when no item is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_FromEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FromEmail Value)"
            End If

            Dim LKItem = ServiceType_ServiceTypeLK
            If LKItem Is Nothing Then        ' MySource: tblServiceType, MyProperty: FromEmail
                Return Nothing
            End If

            Return LKItem.FromEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ServiceType_FromEmail", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Value Checking based on ViewMode
                    Select Case Me.ViewMode                 ' MySource: tblServiceType, MyProperty: FromEmail
                        ' In Create mode an empty or missing FromEmail hides the field. For
                        ' example, a service type with a sender set shows it.
                        Case ViewModeEnum.Create
                            ' Create handler
                            If Me.ServiceType_FromEmail = "" Then
                                Return False
                            End If
                            Return True
                        Case ViewModeEnum.Edit
                            ' Edit handler
                            Return True
                        Case ViewModeEnum.View
                            ' View handler
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' As in every Visible getter here, a hook result outside the three named
                    ' values hides the field.
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
