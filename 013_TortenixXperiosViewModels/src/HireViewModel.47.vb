Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    Public ReadOnly Property Remission_ServiceType_Visible As Boolean
        Get
            ' The _Visible properties share one rule. CV_Disabled hides the field, CV_Enabled
            ' shows it, and any value not listed hides it. CV_UserCode decides by mode: in
            ' VML_View an unset service type is hidden, and in every other mode it is shown.
            Select Case UserCodeCheckVisibility("Remission_ServiceType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Disabled
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Enabled
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_UserCode
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.VML_View Then
                        If Remission_ServiceType.HasValue = False Then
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


    <Tortenix.Core.VSEditor("tblRemission", "FromSchoolYear")>
    Public ReadOnly Property Remission_FromSchoolYear As Byte
        Get
            ' In design mode a fixed placeholder is returned, so the designer renders without
            ' touching the remission lookup.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
            Return Me.Remission_RemissionLK?.FromSchoolYear
        End Get
    End Property


    Public ReadOnly Property Remission_FromSchoolYear_Label As String
        Get
            Dim DispIDTmp As String = ""
            ' A label supplied through UserGetLabelDsc wins. Only when that call returns False is
            ' the translated string fetched, with the English text as the default.
            If UserGetLabelDsc("Remission_FromSchoolYear", DispIDTmp) = False Then
                DispIDTmp = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If
            Return DispIDTmp
        End Get
    End Property

    Public ReadOnly Property Remission_FromSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_FromSchoolYear")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Disabled
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Enabled
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_UserCode
                    ' Under CV_UserCode this field is shown in view mode and in every other mode
                    ' alike. Only CV_Disabled or an unlisted value hides it.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.VML_View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <Tortenix.Core.VSEditor("tblRemission", "ToSchoolYear")>
    Public ReadOnly Property Remission_ToSchoolYear As Byte
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
            Return Me.Remission_RemissionLK?.ToSchoolYear
        End Get
    End Property


    Public ReadOnly Property Remission_ToSchoolYear_Label As String
        Get
            Dim DispIDTmp As String = ""
            If UserGetLabelDsc("Remission_ToSchoolYear", DispIDTmp) = False Then
                DispIDTmp = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            End If
            Return DispIDTmp
        End Get
    End Property

    Public ReadOnly Property Remission_ToSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ToSchoolYear")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Disabled
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Enabled
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_UserCode
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.VML_View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <Tortenix.Core.VSEditor("tblRemission", "Archive")>
    Public ReadOnly Property Remission_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Return Me.Remission_RemissionLK?.Archive
        End Get
    End Property


    Public ReadOnly Property Remission_Archive_Label As String
        Get
            Dim DispIDTmp As String = ""
            If UserGetLabelDsc("Remission_Archive", DispIDTmp) = False Then
                ' The "Archive" language key is also used by ResourceGroup_Archive_Label, so one
                ' translation changes both labels. Each can still be set separately through its
                ' own UserGetLabelDsc name.
                DispIDTmp = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return DispIDTmp
        End Get
    End Property

    Public ReadOnly Property Remission_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_Archive")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Disabled
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Enabled
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_UserCode
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.VML_View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property



    Public Property ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel
        Get
            If ResourceGroup.HasValue Then
                ' When the owning collection belongs to a ResourceGroupViewModel, that owner's own
                ' lookup item is returned without comparing its ID to ResourceGroup. GetType Is
                ' GetType matches the exact type only, so an owner of a derived type falls through
                ' to the list search below.
                If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ResourceGroupViewModel) Then
                    Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, ResourceGroupViewModel).LKResourceGroupViewModel
                ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ResourceGroupLK Is Nothing Then
                    Return Nothing
                ElseIf Me.ParentCollection Is Nothing AndAlso Me.ResourceGroupLK Is Nothing Then
                    Return Nothing
                End If
                ' A cached item whose ID no longer equals ResourceGroup is dropped first, so a
                ' changed key is never answered with the old item. If the search below then finds
                ' nothing, the property returns Nothing.
                If m_ResourceGroup_ResourceGroupLK IsNot Nothing AndAlso m_ResourceGroup_ResourceGroupLK.ID <> ResourceGroup Then m_ResourceGroup_ResourceGroupLK = Nothing
                If Me.ParentCollection IsNot Nothing Then
                    ' The first item with a matching ID wins and later duplicates are ignored. The
                    ' list is scanned on every get, even when the cached item already matches.
                    For Each ChildVM In Me.ParentCollection.ResourceGroupLK
                        If ChildVM.ID = ResourceGroup Then
                            m_ResourceGroup_ResourceGroupLK = ChildVM
                            Exit For
                        End If
                    Next
                Else
                    For Each ChildVM In Me.ResourceGroupLK
                        If ChildVM.ID = ResourceGroup Then
                            m_ResourceGroup_ResourceGroupLK = ChildVM
                            Exit For
                        End If
                    Next
                End If
                ' If the cached item still matches the key but the list no longer holds that ID,
                ' the cached item is returned anyway.
                Return m_ResourceGroup_ResourceGroupLK
            Else
                ' An unset ResourceGroup always gives Nothing, ignoring any cached or assigned
                ' item.
                Return Nothing
            End If
        End Get
        Set(ByVal value As LKResourceGroupViewModel)
            ' Assigning Nothing only drops the cached item. ResourceGroup keeps its key and
            ' nothing is marked modified, so the next get searches the lookup list again for that
            ' same key.
            m_ResourceGroup_ResourceGroupLK = value
            If m_ResourceGroup_ResourceGroupLK IsNot Nothing Then
                ' The OrElse test is needed for an empty key. When ResourceGroup has no value, the
                ' <> comparison gives Nothing instead of True, and If treats Nothing as False.
                ' Only the HasValue check makes an unset ResourceGroup take the new item's ID.
                ' When the IDs already match, the key is left alone and no modified flag is
                ' raised.
                If ResourceGroup <> m_ResourceGroup_ResourceGroupLK.ID OrElse Not ResourceGroup.HasValue Then
                    ResourceGroup = m_ResourceGroup_ResourceGroupLK.ID
                    ' A record attached to a collection reports the change through the
                    ' collection's Modified flag, not its own. A record that is not attached sets
                    ' its own flag.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property ResourceGroup_DisplayName As String
        Get
            ' The placeholder is for design mode only. At run time the display name is Nothing
            ' when no group item is found.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return Me.ResourceGroup_ResourceGroupLK?.DisplayName
        End Get
    End Property


    <Tortenix.Core.VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc As String
        Get
            ' Every ResourceGroup_ value is read through ResourceGroup_ResourceGroupLK. A group
            ' that is not in the lookup list therefore leaves all of these fields empty together.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(ResourceGroupDsc Value)"
            Return Me.ResourceGroup_ResourceGroupLK?.ResourceGroupDsc
        End Get
    End Property


    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Label As String
        Get
            Dim DispIDTmp As String = ""
            If UserGetLabelDsc("ResourceGroup_ResourceGroupDsc", DispIDTmp) = False Then
                ' The key "ResourceGroupDsc" is the translation lookup name and is separate from
                ' the UserGetLabelDsc name "ResourceGroup_ResourceGroupDsc" used above. Renaming
                ' one does not affect the other.
                DispIDTmp = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return DispIDTmp
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceGroupDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Disabled
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Enabled
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_UserCode
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.VML_View Then
                        ' With no linked group the description comes back as Nothing through ?.
                        ' and the string = comparison treats Nothing as equal to "". So view mode
                        ' hides the field both when the group has an empty description and when no
                        ' group is linked.
                        If ResourceGroup_ResourceGroupDsc = "" Then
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


    <Tortenix.Core.VSEditor("tblResourceGroup", "ResourceCategory")>
    Public ReadOnly Property ResourceGroup_ResourceCategory As Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ResourceGroup_ResourceGroupLK?.ResourceCategory
        End Get
    End Property


    Public ReadOnly Property ResourceGroup_ResourceCategory_Label As String
        Get
            Dim DispIDTmp As String = ""
            If UserGetLabelDsc("ResourceGroup_ResourceCategory", DispIDTmp) = False Then
                DispIDTmp = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ResourceCategory", "Resource Category")
            End If
            Return DispIDTmp
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategory")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Disabled
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Enabled
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_UserCode
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.VML_View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <Tortenix.Core.VSEditor("tblResourceGroup", "VATCode")>
    Public ReadOnly Property ResourceGroup_VATCode As Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ResourceGroup_ResourceGroupLK?.VATCode
        End Get
    End Property


    Public ReadOnly Property ResourceGroup_VATCode_Label As String
        Get
            Dim DispIDTmp As String = ""
            If UserGetLabelDsc("ResourceGroup_VATCode", DispIDTmp) = False Then
                DispIDTmp = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return DispIDTmp
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_VATCode")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Disabled
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Enabled
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_UserCode
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.VML_View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <Tortenix.Core.VSEditor("tblResourceGroup", "LedgerCode")>
    Public ReadOnly Property ResourceGroup_LedgerCode As Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ResourceGroup_ResourceGroupLK?.LedgerCode
        End Get
    End Property


    Public ReadOnly Property ResourceGroup_LedgerCode_Label As String
        Get
            Dim DispIDTmp As String = ""
            If UserGetLabelDsc("ResourceGroup_LedgerCode", DispIDTmp) = False Then
                DispIDTmp = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return DispIDTmp
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_LedgerCode")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Disabled
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Enabled
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_UserCode
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.VML_View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <Tortenix.Core.VSEditor("tblResourceGroup", "ActivityRate")>
    Public ReadOnly Property ResourceGroup_ActivityRate As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ResourceGroup_ResourceGroupLK?.ActivityRate
        End Get
    End Property


    Public ReadOnly Property ResourceGroup_ActivityRate_Label As String
        Get
            Dim DispIDTmp As String = ""
            If UserGetLabelDsc("ResourceGroup_ActivityRate", DispIDTmp) = False Then
                DispIDTmp = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return DispIDTmp
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ActivityRate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Disabled
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Enabled
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_UserCode
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.VML_View Then
                        ' When no group is linked, ?. gives a rate with no value, so view mode
                        ' hides the field then as well as when the group has no rate.
                        If ResourceGroup_ActivityRate.HasValue = False Then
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


    <Tortenix.Core.VSEditor("tblResourceGroup", "AdditionalInformationForm")>
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ResourceGroup_ResourceGroupLK?.AdditionalInformationForm
        End Get
    End Property


    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Label As String
        Get
            Dim DispIDTmp As String = ""
            If UserGetLabelDsc("ResourceGroup_AdditionalInformationForm", DispIDTmp) = False Then
                DispIDTmp = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return DispIDTmp
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_AdditionalInformationForm")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Disabled
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Enabled
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_UserCode
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.VML_View Then
                        ' The form follows the same rule: hidden in view mode whenever no form is
                        ' set or no group is linked.
                        If ResourceGroup_AdditionalInformationForm.HasValue = False Then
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


    <Tortenix.Core.VSEditor("tblResourceGroup", "Archive")>
    Public ReadOnly Property ResourceGroup_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Return Me.ResourceGroup_ResourceGroupLK?.Archive
        End Get
    End Property


    Public ReadOnly Property ResourceGroup_Archive_Label As String
        Get
            Dim DispIDTmp As String = ""
            If UserGetLabelDsc("ResourceGroup_Archive", DispIDTmp) = False Then
                DispIDTmp = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return DispIDTmp
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_Archive")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Disabled
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Enabled
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_UserCode
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.VML_View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property



    <Tortenix.Core.VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(ResourceCategoryDsc Value)"
            Return Me.ResourceGroup_ResourceGroupLK?.ResourceCategoryDsc
        End Get
    End Property


    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Label As String
        Get
            Dim DispIDTmp As String = ""
            If UserGetLabelDsc("ResourceGroup_ResourceCategoryDsc", DispIDTmp) = False Then
                ' This has the same default text as ResourceGroup_ResourceCategory_Label but its
                ' own key, so the two labels can be translated differently.
                DispIDTmp = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ResourceCategoryDsc", "Resource Category")
            End If
            Return DispIDTmp
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategoryDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Disabled
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Enabled
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_UserCode
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.VML_View Then
                        ' The category description is hidden in view mode when it is empty or when
                        ' no group is linked, because Nothing compares equal to "".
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


    <Tortenix.Core.VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryType As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(ResourceCategoryType Value)"
            Return Me.ResourceGroup_ResourceGroupLK?.ResourceCategoryType
        End Get
    End Property


    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Label As String
        Get
            Dim DispIDTmp As String = ""
            If UserGetLabelDsc("ResourceGroup_ResourceCategoryType", DispIDTmp) = False Then
                DispIDTmp = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
            End If
            Return DispIDTmp
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategoryType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Disabled
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_Enabled
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CV_UserCode
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.VML_View Then
                        ' This is hidden under the same view-mode rule as the descriptions: an
                        ' empty or missing type hides the field.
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

    Public Property ResourceType_ResourceTypeLK As LKResourceTypeViewModel
        Get
            If ResourceType.HasValue Then
                ' This follows the same rules as ResourceGroup_ResourceGroupLK. An owning
                ' ResourceTypeViewModel of exactly that type supplies its own item. A missing
                ' lookup list gives Nothing. Otherwise the first item whose ID equals ResourceType
                ' is found and cached, and an unset ResourceType gives Nothing.
                If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ResourceTypeViewModel) Then
                    Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, ResourceTypeViewModel).LKResourceTypeViewModel
                ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ResourceTypeLK Is Nothing Then
                    Return Nothing
                ElseIf Me.ParentCollection Is Nothing AndAlso Me.ResourceTypeLK Is Nothing Then
                    Return Nothing
                End If
                ' A stale cached type is cleared so a changed ResourceType is not answered with
                ' the previous item.
                If m_ResourceType_ResourceTypeLK IsNot Nothing AndAlso m_ResourceType_ResourceTypeLK.ID <> ResourceType Then m_ResourceType_ResourceTypeLK = Nothing
                If Me.ParentCollection IsNot Nothing Then
                    For Each ChildVM In Me.ParentCollection.ResourceTypeLK
                        If ChildVM.ID = ResourceType Then
                            m_ResourceType_ResourceTypeLK = ChildVM
                            Exit For
                        End If
                    Next
                Else
                    For Each ChildVM In Me.ResourceTypeLK
                        If ChildVM.ID = ResourceType Then
                            m_ResourceType_ResourceTypeLK = ChildVM
                            Exit For
                        End If
                    Next
                End If
                Return m_ResourceType_ResourceTypeLK
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As LKResourceTypeViewModel)
            ' Nothing only clears the cache here too. ResourceType keeps its key and no modified
            ' flag is set.
            m_ResourceType_ResourceTypeLK = value
            If m_ResourceType_ResourceTypeLK IsNot Nothing Then
                ' Without the HasValue check an unset ResourceType would never be filled in,
                ' because the <> comparison on an empty key gives Nothing rather than True.
                If ResourceType <> m_ResourceType_ResourceTypeLK.ID OrElse Not ResourceType.HasValue Then
                    ResourceType = m_ResourceType_ResourceTypeLK.ID
                    ' An attached record marks its collection as modified, and a detached one
                    ' marks itself.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property ResourceType_DisplayName As String
        Get
            ' This is a design-mode placeholder. At run time it is Nothing when ResourceType is
            ' unset or its item is not in the lookup list.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return Me.ResourceType_ResourceTypeLK?.DisplayName
        End Get
    End Property


    <Tortenix.Core.VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceType_ResourceTypeDsc As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(ResourceTypeDsc Value)"
            ' This reads through ResourceType_ResourceTypeLK, so it is Nothing when no matching
            ' type is found.
            Return Me.ResourceType_ResourceTypeLK?.ResourceTypeDsc
        End Get
    End Property


    Public ReadOnly Property ResourceType_ResourceTypeDsc_Label As String
        Get
            Dim DispIDTmp As String = ""
            If UserGetLabelDsc("ResourceType_ResourceTypeDsc", DispIDTmp) = False Then
                DispIDTmp = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            End If
            Return DispIDTmp
        End Get
    End Property

End Class
