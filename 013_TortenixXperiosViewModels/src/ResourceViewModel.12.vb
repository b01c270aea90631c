' Adapts a resource record's view model to its category, status, group and selected tab: it picks
' field labels and visibility, builds and gates toolbar buttons, and narrows lookup lists. When a
' property changes, PropertyModified raises change notifications for the dependent _Visible and
' _Label properties, whose answers come from UserCodeCheckVisibility and UserGetLabelDsc by
' property name. After a load or an add, RefreshVisibilities re-raises every category-dependent
' notification at once. DefineMenuToolBar adds resource actions and merges in the pupil activity
' and contact ledger toolbars, and ShowToolBarTool decides each button's visibility, falling back
' to those child collections.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ResourceViewModel
    Implements IActivityServiceViewModel

#Region "Base object Overrides"
    ''' <summary>
    ''' Only ResourceDsc gets a custom label, chosen by the category type, for example "E" gives
    ''' "Equipment Desc". Any type other than I, E or C, including "M", gets the music sheet label.
    ''' With no category loaded it returns False, so the caller keeps its own label.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "ResourceDsc"
                If ResourceCategory_ResourceCategoryLK Is Nothing Then Return False
                Select Case ResourceCategory_ResourceCategoryLK.ResourceCategoryType
                    Case "I"
                        FormattedValue = "Instrument Serial No"
                        Return True
                    Case "E"
                        FormattedValue = "Equipment Desc"
                        Return True
                    Case "C"
                        FormattedValue = "Costume Desc"
                        Return True
                    Case Else
                        FormattedValue = "Music Sheet Desc"
                        Return True
                End Select
        End Select
        ' Other property names return False and leave FormattedValue unchanged.
        Return False
    End Function

    Public Overrides Sub PropertyModified(Of T)(PropertyName As String, OldValue As T, Optional SetModified As Boolean = True)
        ' The base call runs first, so its change tracking is done before the dependent
        ' notifications below fire.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            Case "DateLastStockTake"
                ' This name clashes in SQL.. therefore force the SetTime Logic that will be called for declared Models.
                If DateLastStockTake IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                    ' Keeps the calendar day but fixes the time at noon, so a value of 17:40
                    ' becomes 12:00 on the same day. Nothing is copied when either the date or
                    ' ItemModel is missing.
                    ItemModel.DateLastStockTake = (DateLastStockTake.Value.Date).AddHours(12)
                End If
            Case "DateLastTested"
                ' This name clashes in SQL.. therefore force the SetTime Logic that will be called for declared Models.
                If DateLastTested IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                    ItemModel.DateLastTested = (DateLastTested.Value.Date).AddHours(12)
                End If
            Case "ResourceGroup"
                ' This settings will allow the display of these fields on the UI [Refer to the VB validation logic]
                RaisePropertyChanged(NameOf(ResourceDsc_Label))
                ' Force refresh of ResourceTypeLookup.. if set to Nothing any via value is allowed... Now, it is mandatory for the User
                RaisePropertyChanged(NameOf(ResourceType))
                ' FilterLookup narrows the ResourceType list by ResourceGroup, and ResourceType
                ' visibility depends on that list being non-empty, so both must be re-raised
                ' whenever the group changes.
                RaisePropertyChanged(NameOf(ResourceType_Visible))
                RaisePropertyChanged(NameOf(AvailableResourceTypeLK))
                RefreshVisibilities()
            Case "DisposedOfReason"
                ' DisposedOfDate visibility is computed from DisposedOfReason in
                ' UserCodeCheckVisibility.
                RaisePropertyChanged("DisposedOfDate_Visible")
        End Select

    End Sub

    ''' <summary>
    ''' Returns Notspecified for any property not named here, and for category types that none of
    ''' the cases match. Fields that depend on the category are hidden until a category is loaded.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As CheckVisibilityEnum
        Select Case PropertyName
            Case "ResourceType"
                ' Hides the type selector when the current group has no non-archived types to
                ' offer.
                Return If(AvailableResourceTypeLK Is Nothing OrElse AvailableResourceTypeLK.Count = 0, CheckVisibilityEnum.Hide, CheckVisibilityEnum.Show)

            Case "Variation", "Accessories"
                If ResourceCategory_ResourceCategoryLK Is Nothing Then Return CheckVisibilityEnum.Hide

                Select Case ResourceCategory_ResourceCategoryLK.ResourceCategoryType
                    Case "I"
                        Return CheckVisibilityEnum.Notspecified
                    Case "E"
                        Return CheckVisibilityEnum.Hide
                    Case "C"
                        Return CheckVisibilityEnum.Hide
                    Case "M"
                        Return CheckVisibilityEnum.Hide
                    Case Else
                        Return CheckVisibilityEnum.Notspecified
                End Select

            ' Commercial and testing fields are left to default handling for instruments (I) and
            ' equipment (E), but hidden for C and M.
            Case "Make", "Model", "Supplier", "SuppliersInvoiceNo", "OrderNo", "OriginalValue", "CurrentValue", "InsuranceValue", "InsuranceRef", "DateLastTested"
                If ResourceCategory_ResourceCategoryLK Is Nothing Then Return CheckVisibilityEnum.Hide

                Select Case ResourceCategory_ResourceCategoryLK.ResourceCategoryType
                    Case "I"
                        Return CheckVisibilityEnum.Notspecified
                    Case "E"
                        Return CheckVisibilityEnum.Notspecified
                    Case "C"
                        Return CheckVisibilityEnum.Hide
                    Case "M"
                        Return CheckVisibilityEnum.Hide
                    Case Else
                        Return CheckVisibilityEnum.Notspecified
                End Select

            Case "Quantity"
                If ResourceCategory_ResourceCategoryLK Is Nothing Then Return CheckVisibilityEnum.Hide

                Select Case ResourceCategory_ResourceCategoryLK.ResourceCategoryType
                    Case "I"
                        Return CheckVisibilityEnum.Hide
                    Case "E"
                        Return CheckVisibilityEnum.Hide
                    Case "C"
                        Return CheckVisibilityEnum.Show
                    Case "M"
                        Return CheckVisibilityEnum.Show
                    Case Else
                        Return CheckVisibilityEnum.Notspecified
                End Select
            Case "DisposedOfReason"
                ' DisposedOfReason is shown only when ResourceStatus is 0 and the record is in
                ' Edit mode. In every other case it is hidden.
                Return If(ResourceStatus = 0, If(ViewMode = ViewModeEnum.Edit, CheckVisibilityEnum.Show, CheckVisibilityEnum.Hide), CheckVisibilityEnum.Hide)
            Case "DisposedOfDate"
                ' The date is hidden only when the reason is "U". Any other reason shows it.
                Return If(DisposedOfReason = "U", CheckVisibilityEnum.Hide, CheckVisibilityEnum.Show)
            Case Else
                Return CheckVisibilityEnum.Notspecified
        End Select

    End Function

    ''' <summary>
    ''' Once the base has added the new item, re-raising the category and all visibilities makes
    ''' bound fields reflect its category, which starts out empty.
    ''' </summary>
    Public Overrides Sub AfterAddItem()
        MyBase.AfterAddItem()
        RaisePropertyChanged(NameOf(ResourceCategory_ResourceCategoryLK))
        RefreshVisibilities()
    End Sub
#End Region
#Region "Toolbar Overrides"
    ''' <summary>
    ''' The base fills the shared ToolBarItems list, and its return value is not used here. Each
    ''' button's visibility delegate calls ShowToolBarTool with its own key, so visibility is worked
    ''' out when the toolbar asks, not when it is built.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ResourceDispose",
            .ToolBarToolTip = XperiosLanguage.GetLanguageString("ResourceDispose", "Dispose of Resource"),
            .ButtonPath = "ResourceDispose", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ResourceDispose")
        })

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ResourceReStock",
            .ToolBarToolTip = XperiosLanguage.GetLanguageString("ResourceReStock", "Re-Stock Resource"),
            .ButtonPath = "ResourceReStock", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ResourceReStock")
        })

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ResourceToRepair",
            .ToolBarToolTip = XperiosLanguage.GetLanguageString("ResourceToRepair", "SendAsync Resource to Repair"),
            .ButtonPath = "ResourceToRepair", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ResourceToRepair")
        })

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ResourceFromRepair",
            .ToolBarToolTip = XperiosLanguage.GetLanguageString("ResourceFromRepair", "Return Resource from Repair"),
            .ButtonPath = "ResourceFromRepair", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ResourceFromRepair")
        })

        ' The separator divides the resource status actions from the grid toggle.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep1", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "GridView",
            .ToolBarToolTip = XperiosLanguage.GetLanguageString("GridView", "Toggle Grid View"),
            .ButtonPath = "GridView", .ToolBarItemVisibleAction = Function() ShowToolBarTool("GridView")
        })

        'We dont want to add duplicate items so do an Insert
        MergeToolbars(ToolBarItems, PupilActivityViewModelCollection.DefinePupilActivityMenuToolBar(ServiceTypeModel.ServiceTypeCategorySetEnum.Resource, True))
        'We dont want to add duplicate items so do an Insert
        MergeToolbars(ToolBarItems, Me.ContactLedgerViewModelCollection.DefineMenuToolBar())
        Return ToolBarItems
    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' Edit and Add are always hidden on tabs 1 and 3, before the base class is asked.
        If (ToolBarItemKey = "EditRecord" Or ToolBarItemKey = "AddRecord") AndAlso (Me.SelectedTabIndex = 1 Or Me.SelectedTabIndex = 3) Then Return False
        ' A non-Nothing answer from the base wins; only Nothing falls through to the
        ' resource-specific rules.
        Dim ShowTool = MyBase.ShowToolBarTool(ToolBarItemKey)
        If ShowTool Is Nothing Then
            Select Case ToolBarItemKey
                Case "ResourceDispose"
                    ' Not (status <> X).GetValueOrDefault() is True when the status equals X or is
                    ' Nothing, because a null comparison defaults to False. For Dispose, an
                    ' Available status gives Not False, so the button is shown; InRepair gives Not
                    ' True, so it is hidden.
                    ShowTool = Not (Me.ResourceStatus <> ResourceStatusEnum.Available).GetValueOrDefault()
                Case "ResourceReStock"
                    ShowTool = Not (Me.ResourceStatus <> ResourceStatusEnum.Disposed).GetValueOrDefault()
                Case "ResourceToRepair"
                    ShowTool = Not (Me.ResourceStatus <> ResourceStatusEnum.Available).GetValueOrDefault()
                Case "ResourceFromRepair"
                    ShowTool = Not (Me.ResourceStatus <> ResourceStatusEnum.InRepair).GetValueOrDefault()
                Case "GridView"
                    ShowTool = Me.SelectedTabIndex = 1 'Only show it on the activity view.
            End Select
        End If
        ' Still undecided in View mode on tab 1, it asks the pupil activity collection first and
        ' then the contact ledger. On other tabs it returns Nothing.
        If ViewMode = ViewModeEnum.View AndAlso ShowTool Is Nothing Then
            Select SelectedTabIndex
                Case 1
                    ShowTool = PupilActivityViewModelCollection.ShowToolBarTool(ToolBarItemKey)
                    If ShowTool Is Nothing Then ShowTool = Me.ContactLedgerViewModelCollection.ShowToolBarTool(ToolBarItemKey)

            End Select
        End If
        Return ShowTool

    End Function

#End Region

    ''' <summary>
    ''' Each named lookup drops archived entries and narrows by a value on this record or a fixed
    ''' code. Every item in the list must implement the interface used in its DirectCast, or the
    ''' cast throws InvalidCastException. ResourceType and ResourceGroup pass a null list through as
    ''' Nothing.
    ''' </summary>
    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)
        Select Case LKName
            Case "ResourceType"
                If LKList Is Nothing Then Return Nothing
                Return (From x In LKList Where Not DirectCast(x, ILKResourceTypeViewModel).Archive AndAlso DirectCast(x, ILKResourceTypeViewModel).ResourceGroup = ResourceGroup).ToList()

            Case "ResourceGroup"
                If LKList Is Nothing Then Return Nothing
                Return (From x In LKList Where Not DirectCast(x, ILKResourceGroupViewModel).Archive AndAlso DirectCast(x, ILKResourceGroupViewModel).ResourceCategoryType = ResourceCategoryType).ToList()

            Case "ActivityRate"
                ' Only rates of type "H" are offered.
                Return LKList.Where(Function(x) Not DirectCast(x, ILKActivityRateViewModel).Archive AndAlso DirectCast(x, ILKActivityRateViewModel).ActivityRateType = "H").ToList()

            Case "LedgerCode"
                Return LKList.Where(Function(x) Not DirectCast(x, ILKLedgerCodeViewModel).Archive AndAlso DirectCast(x, ILKLedgerCodeViewModel).LedgerCodeType = LedgerCodeTypeEnum.Resource).ToList()

            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select

    End Function
#Region "Data Access Overrides"

    ''' <summary>
    ''' Visibility notifications and the location type are set before handing off to the base, and
    ''' the base's task is returned without being awaited.
    ''' </summary>
    Public Overrides Function AfterGetItemAsync() As Task(Of ServerReplyContext)
        RefreshVisibilities()
        SetResourceLocationType()
        Return MyBase.AfterGetItemAsync()
    End Function
    ''' <summary>
    ''' The location type is "D" when the record has a teacher or school id, and "W" otherwise.
    ''' WithTeacher and WithSchool are only ever set to True here, never cleared, so a false value
    ''' must come from elsewhere.
    ''' </summary>
    Private Sub SetResourceLocationType()

        If Me.TeacherID.HasValue OrElse Me.SchoolID.HasValue Then

            m_ResourceLocationType = "D"

            If Me.TeacherID.HasValue Then Me.WithTeacher = True
            If Me.SchoolID.HasValue Then Me.WithSchool = True
        Else

            m_ResourceLocationType = "W"
        End If
    End Sub
    ''' <summary>
    ''' Collects every notification that depends on category, status or location in one place. A new
    ''' field made visible by category in UserCodeCheckVisibility needs its own line here, or it
    ''' will not refresh after a load or a group change.
    ''' </summary>
    Private Sub RefreshVisibilities()
        RaisePropertyChanged(NameOf(Variation_Visible))
        RaisePropertyChanged(NameOf(Accessories_Visible))
        RaisePropertyChanged(NameOf(Make_Visible))
        RaisePropertyChanged(NameOf(Model_Visible))
        RaisePropertyChanged(NameOf(Supplier_Visible))
        RaisePropertyChanged(NameOf(SuppliersInvoiceNo_Visible))
        RaisePropertyChanged(NameOf(OrderNo_Visible))
        RaisePropertyChanged(NameOf(OriginalValue_Visible))
        RaisePropertyChanged(NameOf(CurrentValue_Visible))
        RaisePropertyChanged(NameOf(InsuranceValue_Visible))
        RaisePropertyChanged(NameOf(InsuranceRef_Visible))
        RaisePropertyChanged(NameOf(DateLastTested_Visible))
        RaisePropertyChanged(NameOf(Quantity_Visible))
        RaisePropertyChanged(NameOf(DisposedOfReason_Visible))
        RaisePropertyChanged(NameOf(DisposedOfDate_Visible))
        RaisePropertyChanged(NameOf(ResourceLocation_Label))
        RaisePropertyChanged(NameOf(ResourceLocation_ResourceLocationDsc))
        RaisePropertyChanged(NameOf(LocationSection_Label))
        RaisePropertyChanged(NameOf(LocationSection))
    End Sub

#End Region
End Class
