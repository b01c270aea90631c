' Exposes the line's related resource group and service type data as flat, read-only fields, each
' paired with a label and a visibility rule. Value properties read through one of two lookup
' items: ResourceGroup_ResourceGroupLK, or ServiceType_ServiceTypeLK, which resolves and caches
' the service type item that matches the ServiceType ID. Label properties first ask
' UserGetLabelDsc for a user label and otherwise fall back to a localized string. Visibility
' properties follow UserCodeCheckVisibility, and only its NotSet result depends on ViewMode and on
' whether the value is empty. In design mode, the value properties return fixed placeholders
' instead of touching any lookup.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.ApplicationTypeModel
Imports Tortenix.Xperios.OpenAI
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class ApplicationLineViewModel


    ''' <summary>
    ''' Unlike the ActivityRate rule below, NotSet here shows the field in every view mode and never
    ''' tests the value. An empty ledger code therefore stays visible even in View mode.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_LedgerCode_Visible As Boolean
        Get
            ' Any visibility value other than the three listed hides the field.
            Select Case UserCodeCheckVisibility("ResourceGroup_LedgerCode")
                ' A Hidden result from user code wins outright. Neither the view mode nor the
                ' value is consulted.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value comes from the resource group lookup item. It is recomputed on every read, so it
    ''' follows any change to that lookup with no caching of its own.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ActivityRate")>
    Public ReadOnly Property ResourceGroup_ActivityRate As Guid?
        Get
            ' Design mode returns a non-null Guid, so the HasValue check in the visibility rule
            ' shows the field at design time.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This is Nothing when no resource group lookup is available, and the visibility
                ' rule treats that as empty.
                Return ResourceGroup_ResourceGroupLK?.ActivityRate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nothing is cached, so a changed user label or language string appears on the next read.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ActivityRate_Label As String
        Get
            ' label is passed into UserGetLabelDsc. When that call returns True, whatever label
            ' then holds is returned unchanged.
            Dim label As String = ""
            ' A user-defined label wins. Otherwise the localized string keyed by the bare field
            ' name is used, with the English text as fallback. The key has no ResourceGroup_
            ' prefix, so any other field of the same name shares it.
            If Not UserGetLabelDsc("ResourceGroup_ActivityRate", label) Then
                label = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' As a worked case, NotSet with ViewMode View and no resource group lookup makes
    ''' ResourceGroup_ActivityRate Nothing, so the result is False. The same state in any other view
    ''' mode returns True.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' In View mode an empty value is hidden. In any other mode the field stays
                    ' visible even when empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only HasValue is tested. Any Guid that is present counts as filled,
                        ' whatever its value.
                        If Not ResourceGroup_ActivityRate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Follows the same pattern as ResourceGroup_ActivityRate: a nullable Guid that is read through
    ''' the resource group lookup and left unset when that lookup is missing.
    ''' </summary>
    <VSEditor("tblResourceGroup", "AdditionalInformationForm")>
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This is Nothing when there is no resource group lookup, and the visibility rule
                ' below then hides the field in View mode.
                Return ResourceGroup_ResourceGroupLK?.AdditionalInformationForm
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Label As String
        Get
            Dim label As String = ""
            ' The localization key is the bare name "AdditionalInformationForm", so the key is
            ' shared with any same-named field outside the ResourceGroup_ group.
            If Not UserGetLabelDsc("ResourceGroup_AdditionalInformationForm", label) Then
                label = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Uses the same rule as ResourceGroup_ActivityRate_Visible. The emptiness test is HasValue,
    ''' because the value is a nullable Guid.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ResourceGroup_AdditionalInformationForm.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The If operator turns the nullable Boolean from the null-conditional read back into a plain
    ''' Boolean.
    ''' </summary>
    <VSEditor("tblResourceGroup", "Archive")>
    Public ReadOnly Property ResourceGroup_Archive As Boolean
        Get
            ' At design time the field shows as not archived. That matches the runtime result when
            ' no lookup is present.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A missing lookup reads as not archived.
                Return If(ResourceGroup_ResourceGroupLK?.Archive, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The key and the English fallback are both "Archive", so an untranslated language still shows
    ''' readable text.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Archive_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ResourceGroup_Archive", label) Then
                label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_Archive_Visible As Boolean
        Get
            ' Boolean has no empty state, so NotSet always shows the field, View mode included.
            Select Case UserCodeCheckVisibility("ResourceGroup_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblResourceCategory, yet the value is still read through the resource
    ''' group lookup item and not through a separate category lookup.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder text is not empty, so the "" test in the visibility rule shows
                ' the field at design time.
                Return "(ResourceCategoryDsc Value)"
            Else
                Return ResourceGroup_ResourceGroupLK?.ResourceCategoryDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' The English fallback "Resource Category" leaves out the "Dsc" part of the key.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ResourceGroup_ResourceCategoryDsc", label) Then
                label = XperiosLanguage.GetLanguageString("ResourceCategoryDsc", "Resource Category")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic a comparison with "" is also true for Nothing. A missing
                        ' lookup therefore hides the field in View mode, just like an empty string
                        ' does.
                        If ResourceGroup_ResourceCategoryDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read the same way as ResourceGroup_ResourceCategoryDsc. It returns Nothing when there is no
    ''' resource group lookup.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceCategoryType Value)"
            Else
                Return ResourceGroup_ResourceGroupLK?.ResourceCategoryType
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ResourceGroup_ResourceCategoryType", label) Then
                ' The fallback text "Resource Category Type" is used only when the user has no
                ' label and there is no localized entry.
                label = XperiosLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Like the description field, this hides an empty or missing value only in View mode. All
    ''' other modes show it.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategoryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both count as empty here, so a line with no resource
                        ' group lookup hides this field in View mode.
                        If ResourceGroup_ResourceCategoryType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Resolution goes in this order: the parent view model's own lookup if the parent is exactly a
    ''' ServiceTypeViewModel, then Nothing when the list to be searched is Nothing, then the cached
    ''' item or a fresh search. For example, with ServiceType = A and a cached item whose ID is B,
    ''' the cache is cleared, the list is searched, and the first item with ID A is cached and
    ''' returned.
    ''' </summary>
    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            ' The type check is an exact match, so a parent that subclasses ServiceTypeViewModel
            ' falls through to the list search below. A matching parent's own lookup is returned
            ' as it is, bypassing the cache and never compared with ServiceType.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(ServiceTypeViewModel) Then
                Return DirectCast(ParentCollection.ParentUpdateableViewModel, ServiceTypeViewModel).LKServiceTypeViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ServiceTypeLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso ServiceTypeLK Is Nothing Then
                Return Nothing
            Else
                ' The cached item is reused only while its ID still equals ServiceType. Changing
                ' ServiceType forces a fresh search on the next read.
                If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
                    ' Clearing before the search means a failed search leaves Nothing behind, not
                    ' the stale item for the old ID.
                    m_ServiceType_ServiceTypeLK = Nothing
                    If ParentCollection IsNot Nothing Then
                        ' The first item whose ID matches is taken and later duplicates are
                        ' ignored.
                        For Each item As LKServiceTypeViewModel In ParentCollection.ServiceTypeLK
                            If item.ID = ServiceType Then
                                m_ServiceType_ServiceTypeLK = item
                                Exit For
                            End If
                        Next
                    Else
                        ' Both loops stop at the first match, so the item that comes earliest in
                        ' list order wins.
                        For Each item As LKServiceTypeViewModel In ServiceTypeLK
                            If item.ID = ServiceType Then
                                m_ServiceType_ServiceTypeLK = item
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' When no item matches, the cache stays Nothing. Every later read then repeats the
                ' full search until a match appears or ServiceType changes.
                Return m_ServiceType_ServiceTypeLK
            End If
        End Get
        Set(value As LKServiceTypeViewModel)
            ' The value is stored even when it is Nothing. A Nothing value leaves ServiceType and
            ' the modified flags untouched.
            m_ServiceType_ServiceTypeLK = value
            ' ServiceType and the modified flag change only when the new item's ID differs.
            ' Assigning the same item again marks nothing as changed.
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                ' Setting ServiceType to the item's ID makes the getter's cache test pass, so the
                ' next read returns this same item without a search, unless the parent view model
                ' branch applies.
                ServiceType = m_ServiceType_ServiceTypeLK.ID
                ' An attached line reports the change through its parent collection instead of its
                ' own flag.
                If Attached Then
                    ' The change is recorded on the collection, and the line's own Modified flag
                    ' is left as it was.
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' This value has no label or visibility companion here. It is only read through the resolved
    ''' service type lookup.
    ''' </summary>
    Public ReadOnly Property ServiceType_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' This is Nothing when no service type lookup is found. Every following
                ' ServiceType_ property reads through the same lookup, so they all go empty
                ' together.
                Return ServiceType_ServiceTypeLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The description of the resolved service type item. It becomes Nothing, not an empty string,
    ''' when no item is found.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            Else
                Return ServiceType_ServiceTypeLK?.ServiceTypeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeDsc", label) Then
                ' The fallback "Service Type" leaves out "Dsc", just as the resource category
                ' label does.
                label = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' With NotSet in View mode, a Nothing description from a missing lookup hides the field,
    ''' because the "" test matches Nothing.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ServiceType_ServiceTypeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The design-mode value is 1, while the runtime value with no lookup is 0. Design time and
    ''' runtime can therefore format to different enum texts.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return CByte(1)
            Else
                ' A missing lookup yields category 0, which the formatted text then looks up like
                ' any other value.
                Return If(ServiceType_ServiceTypeLK?.ServiceTypeCategory, CByte(0))
            End If
        End Get
    End Property

    ''' <summary>
    ''' As a worked case, with category 2 and no user value, the enum pairs are sorted by text and
    ''' filtered to key 2, and the first pair's text is returned. An unmatched category returns
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            Dim formatted As String = ""
            ' A user-supplied formatted value takes precedence over the enum text.
            If Not UserGetFormattedValue("ServiceType_ServiceTypeCategory", formatted) Then
                ' The list is rebuilt on every read. No enum text is cached between calls.
                Dim enumList As List(Of KeyValuePair(Of ServiceTypeModel.ServiceTypeCategoryEnum, String)) = CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)()
                ' When no enum member matches, FirstOrDefault on KeyValuePair gives a default
                ' pair, so formatted becomes Nothing rather than throwing. The Byte category
                ' widens to Integer for the comparison. If two members share a value, OrderBy
                ' makes the one whose text sorts first win.
                formatted = enumList.OrderBy(Function(x) x.Value).Where(Function(x) CInt(x.Key) = ServiceType_ServiceTypeCategory).FirstOrDefault().Value
            End If
            ' The result may be Nothing, both when no enum member matches and when
            ' UserGetFormattedValue leaves it so.
            Return formatted
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeCategory", label) Then
                ' Only the label goes through localization here. The formatted category text above
                ' comes from GetEnumList.
                label = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Category 0 is not treated as empty, so NotSet shows the field in View mode even when there
    ''' is no lookup.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' It can hold long free text, and the visibility rule treats Nothing and "" alike as empty.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeFullDsc Value)"
            Else
                Return ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", label) Then
                ' The fallback "Service Type Full" leaves out "Dsc", matching the key-to-text
                ' pattern of the other description labels.
                label = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' A View-mode line with no service type lookup hides this field, while edit modes always show
    ''' it under NotSet.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ServiceType_ServiceTypeFullDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The If operator unwraps the nullable Guid from the null-conditional read into a plain Guid.
    ''' </summary>
    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property ServiceType_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A missing lookup yields Guid.Empty. Because the type is not nullable, the
                ' visibility rule never hides this field for being empty.
                Return If(ServiceType_ServiceTypeLK?.LedgerCode, Guid.Empty)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The key "LedgerCode" has no group prefix, so ServiceType_ and ResourceGroup_ ledger code
    ''' labels share the same localized text.
    ''' </summary>
    Public ReadOnly Property ServiceType_LedgerCode_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_LedgerCode", label) Then
                label = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' No emptiness test is possible here, because ServiceType_LedgerCode always has a value, even
    ''' when the lookup is missing.
    ''' </summary>
    Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Stays nullable, unlike ServiceType_LedgerCode, so a missing lookup can be told apart from a
    ''' present value.
    ''' </summary>
    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This is Nothing when no service type lookup is found, and
                ' ServiceType_Department_Visible then hides the field in View mode.
                Return ServiceType_ServiceTypeLK?.Department
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_Department", label) Then
                label = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue is False only when the lookup is missing or its Department is
                        ' unset. A present Guid always counts as filled.
                        If Not ServiceType_Department.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The string is passed through as stored on the lookup item, and nothing here checks its
    ''' format.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TermsAndConditionsURL Value)"
            Else
                Return ServiceType_ServiceTypeLK?.TermsAndConditionsURL
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_TermsAndConditionsURL", label) Then
                ' The label is resolved separately from the value, so it still shows localized
                ' text when the URL itself is Nothing.
                label = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' A missing or blank URL is hidden only in View mode. In other modes the field stays visible
    ''' so that it remains reachable.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ServiceType_TermsAndConditionsURL = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' It is read the same way as ServiceType_ServiceTypeFullDsc, through the cached service type
    ''' lookup with no local copy.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_TermsAndConditions As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TermsAndConditions Value)"
            Else
                Return ServiceType_ServiceTypeLK?.TermsAndConditions
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_TermsAndConditions", label) Then
                ' The fallback text "Terms And Conditions" is used when neither a user label nor a
                ' localized entry exists.
                label = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' With NotSet in View mode, the field is hidden when the text is Nothing or "".
    ''' Whitespace-only text counts as filled.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ServiceType_TermsAndConditions = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The address is returned exactly as the lookup item holds it. It is Nothing when no service
    ''' type item resolves.
    ''' </summary>
    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_FromEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FromEmail Value)"
            Else
                Return ServiceType_ServiceTypeLK?.FromEmail
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_FromEmail", label) Then
                label = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as the other string fields: under NotSet, only View mode hides an
    ''' empty value.
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ServiceType_FromEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read through the same lookup as ServiceType_FromEmail, so both go to Nothing together when
    ''' the lookup is missing.
    ''' </summary>
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ReplyEmail Value)"
            Else
                Return ServiceType_ServiceTypeLK?.ReplyEmail
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_ReplyEmail_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_ReplyEmail", label) Then
                label = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Any visibility result other than Hidden, Visible or NotSet falls to Case Else and hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The "" comparison also matches Nothing, so a missing service type lookup
                        ' hides the reply address in View mode.
                        If ServiceType_ReplyEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
