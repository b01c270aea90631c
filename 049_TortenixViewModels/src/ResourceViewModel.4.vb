' Holds the lookup lists for resource group, type, location, category and repairer, and resolves
' the record's linked IDs into entries of those lists. Each link has a resolver property, such as
' ResourceGroup_ResourceGroupLK, that finds the entry matching the record's ID in the loaded list
' and caches it. Read-only field properties copy values off the resolved entry, with a label and a
' visibility property beside each one. Labels come from a user override or, failing that, a text
' resource with a default. Visibility combines a user-code check with the current view mode. The
' lookup lists must be assigned before any resolver can return an entry; until then resolvers
' return Nothing and the fields fall back to empty or default values, while in design mode fixed
' placeholders are returned instead.
Imports Tortenix.Core
Imports Tortenix.Core.PXEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class ResourceViewModel
    Inherits RecordCardBaseViewModel(Of ResourceModel)

    ''' <summary>
    ''' Sets default lookup values for a new record by taking the first entry of the full
    ''' ResourceGroupLK list as its group. That list still includes archived entries, because it
    ''' reads ResourceGroupLK and not AvailableResourceGroupLK. When the list is empty it shows an
    ''' error and returns False, so the caller can abandon creating the record.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim result As Boolean = True
        ' A resource always needs a group, so an empty group list blocks the default rather than
        ' leaving ResourceGroup unset.
        If ResourceGroupLK.Count > 0 Then
            ResourceGroup = ResourceGroupLK.First.ID
        Else
            BaseViewModel.DisplayErrorMessage("Add New Resource", "Cannot create Resource As no entries In tblResourceGroup list")
            result = False
        End If
        Return result
    End Function

    ''' <summary>
    ''' Left empty because this card has no dependent lists to reset.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    ''' <summary>
    ''' Left empty because no linked tables are loaded for this card.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub

    ''' <summary>
    ''' Stores the given ID as the resource's own key in ResourceID.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        ResourceID = ID
    End Sub

#Region " Lookup Lists "

    ''' <summary>
    ''' Full group list, archived entries included. The resolver searches this list, so a record
    ''' linked to an archived group still shows that group's values.
    ''' </summary>
    Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)

    ''' <summary>
    ''' Builds a new list on every read holding only entries whose Archive flag is False, for
    ''' picking new values. It returns Nothing while ResourceGroupLK is unassigned. For example,
    ''' four groups of which one is archived give a three-item list.
    ''' </summary>
    Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            If ResourceGroupLK IsNot Nothing Then
                Return ResourceGroupLK.Where(Function(x) Not x.Archive).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Full type list; the resolver below searches it, archived entries included.
    ''' </summary>
    Public Property ResourceTypeLK As List(Of LKResourceTypeViewModel)

    ''' <summary>
    ''' Non-archived subset of ResourceTypeLK, rebuilt on each read; Nothing while the full list is
    ''' unassigned.
    ''' </summary>
    Public ReadOnly Property AvailableResourceTypeLK As List(Of LKResourceTypeViewModel)
        Get
            If ResourceTypeLK IsNot Nothing Then
                Return ResourceTypeLK.Where(Function(x) Not x.Archive).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Full location list; the location resolver searches it, archived entries included.
    ''' </summary>
    Public Property ResourceLocationLK As List(Of LKResourceLocationViewModel)

    Public ReadOnly Property AvailableResourceLocationLK As List(Of LKResourceLocationViewModel)
        Get
            If ResourceLocationLK IsNot Nothing Then
                Return ResourceLocationLK.Where(Function(x) Not x.Archive).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Full category list. No resolver in this partial class reads it; only
    ''' AvailableResourceCategoryLK filters it.
    ''' </summary>
    Public Property ResourceCategoryLK As List(Of LKResourceCategoryViewModel)

    Public ReadOnly Property AvailableResourceCategoryLK As List(Of LKResourceCategoryViewModel)
        Get
            If ResourceCategoryLK IsNot Nothing Then
                Return ResourceCategoryLK.Where(Function(x) Not x.Archive).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Full repairer list, filtered below in the same way as the other lookups.
    ''' </summary>
    Public Property RepairerLK As List(Of LKRepairerViewModel)

    Public ReadOnly Property AvailableRepairerLK As List(Of LKRepairerViewModel)
        Get
            If RepairerLK IsNot Nothing Then
                Return RepairerLK.Where(Function(x) Not x.Archive).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region " Link Values (via Model) "

    ''' <summary>
    ''' Resolves the record's ResourceGroup ID to its lookup entry. The matched entry is cached in
    ''' m_ResourceGroup_ResourceGroupLK and reused while its ID still equals ResourceGroup.
    ''' Otherwise ResourceGroupLK is scanned in order and the first entry with that ID is taken.
    ''' Every ResourceGroup_* field property reads through here.
    ''' </summary>
    Public Property ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel
        Get
            If ResourceGroupLK Is Nothing Then
                Return Nothing
            Else
                ' The cache is checked by ID only, so if ResourceGroupLK is replaced by a new list
                ' holding the same ID, the object matched earlier is still returned.
                If m_ResourceGroup_ResourceGroupLK Is Nothing OrElse m_ResourceGroup_ResourceGroupLK.ID <> ResourceGroup Then
                    ' Cleared before the scan so that an ID with no matching entry yields Nothing
                    ' instead of the entry cached before. In that case the scan repeats on every
                    ' read.
                    m_ResourceGroup_ResourceGroupLK = Nothing
                    For Each item As LKResourceGroupViewModel In ResourceGroupLK
                        If item.ID = ResourceGroup Then
                            m_ResourceGroup_ResourceGroupLK = item
                            Exit For
                        End If
                    Next
                End If
                Return m_ResourceGroup_ResourceGroupLK
            End If
        End Get
        Set(value As LKResourceGroupViewModel)
            ' Assigning Nothing only clears the cache and leaves ResourceGroup unchanged, so the
            ' next read resolves the same entry again.
            m_ResourceGroup_ResourceGroupLK = value
            ' Modified is raised only on a real change. Picking the entry that is already linked
            ' leaves the record unmodified.
            If m_ResourceGroup_ResourceGroupLK IsNot Nothing AndAlso ResourceGroup <> m_ResourceGroup_ResourceGroupLK.ID Then
                ResourceGroup = m_ResourceGroup_ResourceGroupLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceGroup_DisplayName As String
        Get
            ' Design-mode placeholders let the designer show text without any loaded data.
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' The null-conditional access yields Nothing when no entry resolves, for example
                ' before ResourceGroupLK is assigned.
                Return ResourceGroup_ResourceGroupLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ResourceGroupDsc Value)"
            Else
                Return ResourceGroup_ResourceGroupLK?.ResourceGroupDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Label As String
        Get
            Dim label As String = ""
            ' UserGetLabelDsc gets the first chance to supply the label. Only when it returns
            ' False is the text resource keyed "ResourceGroupDsc" used, with "Resource Group" as
            ' its default text.
            If Not UserGetLabelDsc("ResourceGroup_ResourceGroupDsc", label) Then label = EnsembleViewModel.GetTextString("ResourceGroupDsc", "Resource Group")
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Visible As Boolean
        Get
            ' User code can force the field Hidden or Visible. Standard applies the default rule
            ' below, and any other result hides the field.
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's string "=" treats Nothing as equal to "". So in View mode the field
                        ' is hidden both when no group resolves and when its description is empty,
                        ' while in other modes it is always shown.
                        If ResourceGroup_ResourceGroupDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblResourceGroup", "ResourceCategory")>
    Public ReadOnly Property ResourceGroup_ResourceCategory As Guid
        Get
            ' Guid is a non-nullable structure, so assigning Nothing below gives Guid's default
            ' value rather than a missing value. Callers cannot detect an unresolved group here
            ' through HasValue.
            Dim value As Guid
            If Bootstrapper.isDesignMode Then
                ' Fixed placeholder Guid for the designer.
                value = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Reading the resolver once into a local avoids running its cache check twice.
                Dim lk As LKResourceGroupViewModel = ResourceGroup_ResourceGroupLK
                If lk Is Nothing Then
                    value = Nothing
                Else
                    value = lk.ResourceCategory
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceCategory_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ResourceGroup_ResourceCategory", label) Then label = EnsembleViewModel.GetTextString("ResourceCategory", "Resource Category")
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ResourceCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    ' Under Standard this field is shown in every view mode, whether or not a
                    ' group resolves.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblResourceGroup", "VATCode")>
    Public ReadOnly Property ResourceGroup_VATCode As Guid
        Get
            Dim value As Guid
            If Bootstrapper.isDesignMode Then
                value = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Same resolve-then-copy pattern as ResourceGroup_ResourceCategory, reading the
                ' entry's VATCode.
                Dim lk As LKResourceGroupViewModel = ResourceGroup_ResourceGroupLK
                If lk Is Nothing Then
                    value = Nothing
                Else
                    value = lk.VATCode
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_VATCode_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ResourceGroup_VATCode", label) Then label = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    ' Shown in every view mode under Standard.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblResourceGroup", "LedgerCode")>
    Public ReadOnly Property ResourceGroup_LedgerCode As Guid
        Get
            Dim value As Guid
            If Bootstrapper.isDesignMode Then
                value = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Copies LedgerCode from the resolved group, or Guid's default value when none
                ' resolves.
                Dim lk As LKResourceGroupViewModel = ResourceGroup_ResourceGroupLK
                If lk Is Nothing Then
                    value = Nothing
                Else
                    value = lk.LedgerCode
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_LedgerCode_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ResourceGroup_LedgerCode", label) Then label = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the preceding Guid fields this one is nullable, so both an unresolved group and a
    ''' group without a rate leave it without a value. The visibility rule below relies on that.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ActivityRate")>
    Public ReadOnly Property ResourceGroup_ActivityRate As Guid?
        Get
            Dim value As Guid?
            If Bootstrapper.isDesignMode Then
                value = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk As LKResourceGroupViewModel = ResourceGroup_ResourceGroupLK
                If lk Is Nothing Then
                    value = Nothing
                Else
                    value = lk.ActivityRate
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ActivityRate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ResourceGroup_ActivityRate", label) Then label = EnsembleViewModel.GetTextString("ActivityRate", "Activity Rate")
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field is hidden when there is no rate. For example, a
                        ' group whose ActivityRate is Nothing hides the field while viewing but
                        ' shows it while editing.
                        If Not ResourceGroup_ActivityRate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblResourceGroup", "AdditionalInformationForm")>
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm As Guid?
        Get
            Dim value As Guid?
            If Bootstrapper.isDesignMode Then
                value = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nullable like ActivityRate, so an unresolved group and an empty form link look
                ' the same to callers.
                Dim lk As LKResourceGroupViewModel = ResourceGroup_ResourceGroupLK
                If lk Is Nothing Then
                    value = Nothing
                Else
                    value = lk.AdditionalInformationForm
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ResourceGroup_AdditionalInformationForm", label) Then label = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same rule as for activity rate: hidden when viewing if no form is
                        ' linked.
                        If Not ResourceGroup_AdditionalInformationForm.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblResourceGroup", "Archive")>
    Public ReadOnly Property ResourceGroup_Archive As Boolean
        Get
            ' Returns False both in design mode and when no group resolves, so an unresolved link
            ' reads as not archived.
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim lk As LKResourceGroupViewModel = ResourceGroup_ResourceGroupLK
                If lk Is Nothing Then
                    Return False
                Else
                    Return lk.Archive
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_Archive_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ResourceGroup_Archive", label) Then label = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ResourceType is nullable, unlike ResourceGroup. When it has no value the resolver returns
    ''' Nothing at once, without touching the cache or scanning the list. Otherwise it caches and
    ''' scans exactly as the group resolver does.
    ''' </summary>
    Public Property ResourceType_ResourceTypeLK As LKResourceTypeViewModel
        Get
            If ResourceType.HasValue Then
                If ResourceTypeLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cache is again matched by ID only; a replaced list with the same ID
                    ' still returns the earlier object.
                    If m_ResourceType_ResourceTypeLK Is Nothing OrElse m_ResourceType_ResourceTypeLK.ID <> ResourceType Then
                        m_ResourceType_ResourceTypeLK = Nothing
                        For Each item As LKResourceTypeViewModel In ResourceTypeLK
                            If item.ID = ResourceType Then
                                m_ResourceType_ResourceTypeLK = item
                                Exit For
                            End If
                        Next
                    End If
                    Return m_ResourceType_ResourceTypeLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKResourceTypeViewModel)
            m_ResourceType_ResourceTypeLK = value
            ' When ResourceType has no value, "<>" yields Nothing rather than True, so the Is
            ' Nothing test makes picking a type for an empty link count as a change. Example:
            ' ResourceType empty and an entry picked gives Nothing Or True, which is True. If the
            ' entry's ID equals the current ID, both sides are False and nothing changes.
            If m_ResourceType_ResourceTypeLK IsNot Nothing AndAlso (ResourceType <> m_ResourceType_ResourceTypeLK.ID Or ResourceType Is Nothing) Then
                ResourceType = m_ResourceType_ResourceTypeLK.ID
                Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing when ResourceType is empty or no entry matches it.
    ''' </summary>
    Public ReadOnly Property ResourceType_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return ResourceType_ResourceTypeLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceType_ResourceTypeDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ResourceTypeDsc Value)"
            Else
                ' Nothing when no type resolves, which the visibility rule below treats as empty.
                Return ResourceType_ResourceTypeLK?.ResourceTypeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceType_ResourceTypeDsc_Label As String
        Get
            Dim label As String = ""
            ' Label override first, then the text resource "ResourceTypeDsc" with "Resource Type"
            ' as default.
            If Not UserGetLabelDsc("ResourceType_ResourceTypeDsc", label) Then label = EnsembleViewModel.GetTextString("ResourceTypeDsc", "Resource Type")
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceType_ResourceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceType_ResourceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' When viewing, the field is hidden if ResourceType is empty, unmatched,
                        ' or its description is empty or Nothing.
                        If ResourceType_ResourceTypeDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the group stored on the resolved type entry. That value is separate from this record's
    ''' own ResourceGroup property, and the code here does not compare the two.
    ''' </summary>
    <VSEditor("tblResourceType", "ResourceGroup")>
    Public ReadOnly Property ResourceType_ResourceGroup As Guid
        Get
            Dim value As Guid
            If Bootstrapper.isDesignMode Then
                value = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Guid's default value is returned when no type resolves, including when
                ' ResourceType has no value.
                Dim lk As LKResourceTypeViewModel = ResourceType_ResourceTypeLK
                If lk Is Nothing Then
                    value = Nothing
                Else
                    value = lk.ResourceGroup
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ResourceType_ResourceGroup_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ResourceType_ResourceGroup", label) Then label = EnsembleViewModel.GetTextString("ResourceGroup", "Resource Group")
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceType_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceType_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    ' Shown in every view mode under Standard.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblResourceType", "Archive")>
    Public ReadOnly Property ResourceType_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' False when ResourceType is empty, unmatched, or in design mode.
                Dim lk As LKResourceTypeViewModel = ResourceType_ResourceTypeLK
                If lk Is Nothing Then
                    Return False
                Else
                    Return lk.Archive
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceType_Archive_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ResourceType_Archive", label) Then label = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    ' Under Standard the archive flag is shown in every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same resolver as for ResourceType, applied to the nullable ResourceLocation: empty resolves
    ''' to Nothing, otherwise the cached entry is reused or ResourceLocationLK is scanned.
    ''' </summary>
    Public Property ResourceLocation_ResourceLocationLK As LKResourceLocationViewModel
        Get
            If ResourceLocation.HasValue Then
                If ResourceLocationLK Is Nothing Then
                    Return Nothing
                Else
                    ' When no location in the list matches, the cache stays Nothing and the scan
                    ' repeats on each read.
                    If m_ResourceLocation_ResourceLocationLK Is Nothing OrElse m_ResourceLocation_ResourceLocationLK.ID <> ResourceLocation Then
                        m_ResourceLocation_ResourceLocationLK = Nothing
                        For Each item As LKResourceLocationViewModel In ResourceLocationLK
                            If item.ID = ResourceLocation Then
                                m_ResourceLocation_ResourceLocationLK = item
                                Exit For
                            End If
                        Next
                    End If
                    Return m_ResourceLocation_ResourceLocationLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKResourceLocationViewModel)
            m_ResourceLocation_ResourceLocationLK = value
            ' Same nullable comparison as the type setter, so assigning a location to an empty
            ' link sets ResourceLocation and Modified.
            If m_ResourceLocation_ResourceLocationLK IsNot Nothing AndAlso (ResourceLocation <> m_ResourceLocation_ResourceLocationLK.ID Or ResourceLocation Is Nothing) Then
                ResourceLocation = m_ResourceLocation_ResourceLocationLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceLocation_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' Nothing while ResourceLocation is empty or ResourceLocationLK is unassigned.
                Return ResourceLocation_ResourceLocationLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The length limit here is 50, half that of the group and type descriptions.
    ''' </summary>
    <VSEditor("tblResourceLocation", "ResourceLocationDsc", MaxLength:=50)>
    Public ReadOnly Property ResourceLocation_ResourceLocationDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ResourceLocationDsc Value)"
            Else
                Return ResourceLocation_ResourceLocationLK?.ResourceLocationDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceLocation_ResourceLocationDsc_Label As String
        Get
            Dim label As String = ""
            ' Label override first, then the text resource "ResourceLocationDsc" with "Resource
            ' Location" as default.
            If Not UserGetLabelDsc("ResourceLocation_ResourceLocationDsc", label) Then label = EnsembleViewModel.GetTextString("ResourceLocationDsc", "Resource Location")
            Return label
        End Get
    End Property

    Public ReadOnly Property ResourceLocation_ResourceLocationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceLocation_ResourceLocationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' When viewing, the field is hidden if no location resolves or its
                        ' description is empty.
                        If ResourceLocation_ResourceLocationDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblResourceLocation", "Archive")>
    Public ReadOnly Property ResourceLocation_Archive As Boolean
        Get
            ' False in design mode and when no location resolves.
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim lk As LKResourceLocationViewModel = ResourceLocation_ResourceLocationLK
                If lk Is Nothing Then
                    Return False
                Else
                    Return lk.Archive
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceLocation_Archive_Label As String
        Get
            Dim label As String = ""
            ' The text-resource key "Archive" is shared with the group and type archive labels, so
            ' a single entry relabels all three unless user code overrides one.
            If Not UserGetLabelDsc("ResourceLocation_Archive", label) Then label = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return label
        End Get
    End Property

#End Region

End Class
