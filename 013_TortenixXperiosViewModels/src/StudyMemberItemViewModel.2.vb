' Exposes one study member item record to data binding. Each editable field reads from the wrapped
' item model and falls back to the lookup view model when there is no item model. Writes go only
' through the item model; they raise change notifications and flag the item, and its parent
' collection when attached, as modified. Every field has companion Label, ToolTip and Visible
' properties that check user overrides first, then language strings or view-mode rules. Lookup
' lists come from the parent collection when there is one, and the read-only ActivityPlan_ fields
' are read from ActivityPlan_ActivityPlanLK.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class StudyMemberItemViewModel

    Inherits ListModifyItemBaseViewModel

#Region " Model Members "

#Region " Remission - Remission "
    ''' <summary>
    ''' Nullable link field. The getter tries three sources in order: design mode, then the item
    ''' model, then the lookup view model's "Remission" entry. With none of these it returns
    ''' Nothing. The setter acts only when an item model exists, so assigning to an item backed only
    ''' by lookup data changes nothing.
    ''' </summary>
    <VSEditor("tblStudyMemberItem", "Remission")>
    Public Property Remission As Guid?
        Get
            ' Design mode returns before any model is touched, so the designer gets a fixed value
            ' even when neither an item model nor a lookup view model exists.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches hand back the model's own value, so a model with no remission
                ' reads as Nothing.
                If ItemModel.Remission.HasValue Then
                    Return ItemModel.Remission
                Else
                    Return Nothing
                End If
            ElseIf LKStudyMemberItemViewModel IsNot Nothing Then
                ' Reached only when there is no item model; the value is read by name from the
                ' lookup row.
                Return LKStudyMemberItemViewModel.GetValue(Of Guid?)("Remission")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                ' OldValue is captured before ChangePropertyValue runs, so PropertyModified below
                ' receives the value held before this assignment.
                Dim OldValue As Guid? = ItemModel.Remission
                ' Notifications fire only when ChangePropertyValue reports a change.
                ' Remission_Visible is included because browse-mode visibility depends on whether
                ' a value is set. Remission_RemissionLK is included so the bound lookup selection
                ' re-reads.
                If ChangePropertyValue(Of Guid?)(ItemModel.Remission, value, "Remission") Then
                    RaisePropertyChanged("Remission")
                    RaisePropertyChanged("Remission_Visible")
                    RaisePropertyChanged("Remission_RemissionLK")
                End If
                ' The modified flags from here on are set on every assignment, even when
                ' ChangePropertyValue found no change. Assigning the same value still marks the
                ' model and this item as modified, and the parent collection too when attached.
                ItemModel.MarkAsModified()
                ' Only an attached item passes the modification up to ParentCollection; a detached
                ' item keeps it local.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("Remission", OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc returns True and fills Caption by reference when the user has an override.
    ''' Otherwise the language string for key "Remission" is used, with "Remission" as the default
    ''' text.
    ''' </summary>
    Public ReadOnly Property Remission_Label As String
        Get
            Dim Caption As String = ""
            If Not UserGetLabelDsc("Remission", Caption) Then
                Caption = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return Caption
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view of the optional Remission link: it is checked exactly when Remission has a
    ''' value.
    ''' </summary>
    Public Property Remission_IsChecked As Boolean
        Get
            Return Remission.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Remission.HasValue
            ' Unticking clears the link through the Remission setter, so that setter's modified
            ' flags and notifications follow.
            If Not value Then
                Remission = Nothing
            ElseIf AvailableRemissionLK Is Nothing OrElse AvailableRemissionLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & Remission_Label, "No 'Remissions' found. Please close this form and define at least one 'Remission' in order to select this option")
            Else
                ' With entries available, the first entry of the filtered list is selected. For
                ' example, if AvailableRemissionLK holds three entries, the one at index 0 is
                ' assigned to Remission_RemissionLK.
                Remission_RemissionLK = AvailableRemissionLK(0)
                RaisePropertyChanged("Remission_RemissionLK")
            End If
            ' These notifications and the PropertyModified call run on every path, including the
            ' no-entries path where nothing changed. OldValue is the HasValue state read before
            ' any change.
            RaisePropertyChanged("Remission_IsChecked")
            RaisePropertyChanged("Remission_Visible")
            PropertyModified(Of Boolean)("Remission_IsChecked", OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Visibility resolves in two stages. A user rule of Hide or Show wins outright. With
    ''' Notspecified, browse mode shows the field only when Remission has a value, and every other
    ''' view mode shows it. Any other rule result hides it.
    ''' </summary>
    Public ReadOnly Property Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.BrowseMode
                            If Not Me.Remission.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Remission_ToolTip As String
        Get
            ' A non-empty user tooltip wins; an empty one falls back to the "Remission_ToolTip"
            ' language string, whose default is "Enter Remission".
            Dim ToolTip As String = UserDefinedToolTip("Remission")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Remission_ToolTip", "Enter Remission")
            End If
            Return ToolTip
        End Get
    End Property
#End Region

#Region " StudyItem - StudyItem "
    ''' <summary>
    ''' Required link to the study item. The getter uses the same three sources as Remission but is
    ''' non-nullable. With no item model and no lookup view model, Return Nothing yields the Guid
    ''' default value rather than a null.
    ''' </summary>
    <VSEditor("tblStudyMemberItem", "StudyItem")>
    Public Property StudyItem As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StudyItem
            ElseIf LKStudyMemberItemViewModel IsNot Nothing Then
                Return LKStudyMemberItemViewModel.GetValue(Of Guid)("StudyItem")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.StudyItem
                ' Unlike the nullable fields, no _Visible notification is raised, because
                ' StudyItem_Visible does not depend on the value.
                If ChangePropertyValue(Of Guid)(ItemModel.StudyItem, value, "StudyItem") Then
                    RaisePropertyChanged("StudyItem")
                    RaisePropertyChanged("StudyItem_StudyItemLK")
                End If
                ' As with Remission, the modified flags below are set whether or not the value
                ' actually changed.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("StudyItem", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property StudyItem_Label As String
        Get
            Dim Caption As String = ""
            If Not UserGetLabelDsc("StudyItem", Caption) Then
                Caption = XperiosLanguage.GetLanguageString("StudyItem", "Study Item")
            End If
            Return Caption
        End Get
    End Property
    Public ReadOnly Property StudyItem_Visible As Boolean
        Get
            ' View mode never hides StudyItem, since Notspecified returns True in every mode. Only
            ' a user Hide rule or an unlisted rule result hides it.
            Select Case UserCodeCheckVisibility("StudyItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property StudyItem_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("StudyItem")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("StudyItem_ToolTip", "Enter Study Item")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " StudyMember - StudyMember "
    ''' <summary>
    ''' Same read and write pattern as StudyItem, applied to the study member key. On a change only
    ''' StudyMember and StudyMember_StudyMemberLK are notified.
    ''' </summary>
    <VSEditor("tblStudyMemberItem", "StudyMember")>
    Public Property StudyMember As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StudyMember
            ElseIf LKStudyMemberItemViewModel IsNot Nothing Then
                Return LKStudyMemberItemViewModel.GetValue(Of Guid)("StudyMember")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.StudyMember
                If ChangePropertyValue(Of Guid)(ItemModel.StudyMember, value, "StudyMember") Then
                    RaisePropertyChanged("StudyMember")
                    RaisePropertyChanged("StudyMember_StudyMemberLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("StudyMember", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property StudyMember_Label As String
        Get
            Dim Caption As String = ""
            If Not UserGetLabelDsc("StudyMember", Caption) Then
                Caption = XperiosLanguage.GetLanguageString("StudyMember", "Study Member")
            End If
            Return Caption
        End Get
    End Property
    Public ReadOnly Property StudyMember_Visible As Boolean
        Get
            ' As with StudyItem, Notspecified shows the field in every view mode, so only the user
            ' rule can hide it.
            Select Case UserCodeCheckVisibility("StudyMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property StudyMember_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("StudyMember")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("StudyMember_ToolTip", "Enter Study Member")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " StudyMemberItem - StudyMemberItem "
    ''' <summary>
    ''' The item's own key. The lookup fallback reads the "ID" entry rather than "StudyMemberItem",
    ''' so lookup rows supply this key under a different name.
    ''' </summary>
    <VSEditor("tblStudyMemberItem", "StudyMemberItem")>
    Public Property StudyMemberItem As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StudyMemberItem
            ElseIf LKStudyMemberItemViewModel IsNot Nothing Then
                Return LKStudyMemberItemViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.StudyMemberItem
                ' Only the value itself is notified; no lookup selection or visibility property is
                ' raised for this key.
                If ChangePropertyValue(Of Guid)(ItemModel.StudyMemberItem, value, "StudyMemberItem") Then
                    RaisePropertyChanged("StudyMemberItem")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("StudyMemberItem", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property StudyMemberItem_Label As String
        Get
            Dim Caption As String = ""
            If Not UserGetLabelDsc("StudyMemberItem", Caption) Then
                Caption = XperiosLanguage.GetLanguageString("StudyMemberItem", "Study Member Item")
            End If
            Return Caption
        End Get
    End Property
    Public ReadOnly Property StudyMemberItem_Visible As Boolean
        Get
            ' Visible in every view mode unless a user rule says Hide or returns an unlisted
            ' result.
            Select Case UserCodeCheckVisibility("StudyMemberItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property StudyMemberItem_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("StudyMemberItem")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("StudyMemberItem_ToolTip", "Enter Study Member Item")
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region " Subsidy - Subsidy "
    ''' <summary>
    ''' Subsidy mirrors Remission: it is nullable and reads from the same three sources, and its
    ''' setter also notifies Subsidy_Visible and Subsidy_SubsidyLK.
    ''' </summary>
    <VSEditor("tblStudyMemberItem", "Subsidy")>
    Public Property Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Subsidy.HasValue Then
                    Return ItemModel.Subsidy
                Else
                    Return Nothing
                End If
            ElseIf LKStudyMemberItemViewModel IsNot Nothing Then
                Return LKStudyMemberItemViewModel.GetValue(Of Guid?)("Subsidy")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.Subsidy
                If ChangePropertyValue(Of Guid?)(ItemModel.Subsidy, value, "Subsidy") Then
                    RaisePropertyChanged("Subsidy")
                    RaisePropertyChanged("Subsidy_Visible")
                    RaisePropertyChanged("Subsidy_SubsidyLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("Subsidy", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Subsidy_Label As String
        Get
            Dim Caption As String = ""
            If Not UserGetLabelDsc("Subsidy", Caption) Then
                Caption = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return Caption
        End Get
    End Property
    ''' <summary>
    ''' Checked exactly when Subsidy has a value. The setter follows the Remission_IsChecked rules:
    ''' unticking clears Subsidy, ticking with no available subsidies only shows a message, and
    ''' otherwise the first available entry is selected.
    ''' </summary>
    Public Property Subsidy_IsChecked As Boolean
        Get
            Return Subsidy.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Subsidy.HasValue
            If Not value Then
                Subsidy = Nothing
            ElseIf AvailableSubsidyLK Is Nothing OrElse AvailableSubsidyLK.Count = 0 Then
                ' Subsidy keeps its current value on this path, but the notifications and
                ' PropertyModified call below still run.
                BaseViewModel.DisplayMessage("Select " & Subsidy_Label, "No 'Subsidys' found. Please close this form and define at least one 'Subsidy' in order to select this option")
            Else
                Subsidy_SubsidyLK = AvailableSubsidyLK(0)
                RaisePropertyChanged("Subsidy_SubsidyLK")
            End If
            RaisePropertyChanged("Subsidy_IsChecked")
            RaisePropertyChanged("Subsidy_Visible")
            PropertyModified(Of Boolean)("Subsidy_IsChecked", OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' In browse mode an empty Subsidy is hidden; in other modes the Notspecified rule always shows
    ''' it.
    ''' </summary>
    Public ReadOnly Property Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.BrowseMode
                            If Not Me.Subsidy.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip text falls back to the "Subsidy_ToolTip" language string only when the user tooltip
    ''' is empty.
    ''' </summary>
    Public ReadOnly Property Subsidy_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Subsidy")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Subsidy_ToolTip", "Enter Subsidy")
            End If
            Return ToolTip
        End Get
    End Property
#End Region

#End Region

#Region " Lookups LKVIewModel "
    ''' <summary>
    ''' Typed view of the base LKViewModel. CType returns Nothing when LKViewModel is Nothing and
    ''' throws InvalidCastException when it holds a different view model type.
    ''' </summary>
    Public Overloads ReadOnly Property LKStudyMemberItemViewModel As LKStudyMemberItemViewModel
        Get
            Return CType(LKViewModel, LKStudyMemberItemViewModel)
        End Get
    End Property
#End Region

#Region " Root View Model "
    ''' <summary>
    ''' Root resolution is delegated to the parent collection; an item without a ParentCollection
    ''' has no root and returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            End If

            Return ParentCollection.RootViewModel
        End Get
    End Property

#End Region
#Region "Constructor - initialise Item Model and the view model for the item"

    ''' <summary>
    ''' Precondition: when Attach is True, ParentCollection must not be Nothing, because the item
    ''' adds itself to ParentCollection.VmList. ParentViewModel uses ?., so a Nothing collection
    ''' just leaves it Nothing.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As StudyMemberItemViewModelCollection,
                   ByVal Attach As Boolean,
                   ByVal ItemModel As IBaseModel,
                   Optional ByVal LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ByVal ComplexViewModel As Boolean = False)

        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel

        ' Attached is the flag the property setters check before setting
        ' ParentCollection.Modified, so it matches whether the item was added to VmList.
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If

        ' InitialiseViewModel runs last, after the item model, lookup view model, attachment flags
        ' and ItemTypeDsc are all assigned.
        ItemTypeDsc = "StudyMemberItems"
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Assigns a new LKStudyMemberItemViewModel over a new LKStudyMemberItemModel, so the typed
    ''' cast in LKStudyMemberItemViewModel succeeds afterward.
    ''' </summary>
    Protected Overloads Overrides Sub InitLookupViewModel()

        Dim viewModel As New LKStudyMemberItemViewModel With {.LKStudyMemberItemModel = New LKStudyMemberItemModel}
        LKViewModel = viewModel

    End Sub

#End Region

#Region " LookupListPublic "

#Region " BursaryLK - BursaryLK "
    ''' <summary>
    ''' Gets the Bursary lookup list
    ''' </summary>
    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get

            ' Items in a collection read the collection's lookup list. The private m_BursaryLK is
            ' read only when ParentCollection is Nothing, so a list assigned through the setter is
            ' not seen while the item belongs to a collection.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.BursaryLK
            End If

            Return m_BursaryLK
        End Get


        Set(value As List(Of LKBursaryViewModel))
            ' The setter passes an empty name to ChangePropertyValue and, on a change, notifies
            ' "Bursary" rather than "BursaryLK".
            If ChangePropertyValue(Of List(Of LKBursaryViewModel))(m_BursaryLK, value, "") Then
                RaisePropertyChanged("Bursary")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The selection list is chosen in priority order. If GetAvailableLK returns a sequence, a new
    ''' list is made from it. Otherwise BursaryLK is narrowed by FilterLookup for the "Bursary"
    ''' field. With neither source the result is Nothing, which callers must allow for.
    ''' </summary>
    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            Dim items = GetAvailableLK(Of LKBursaryViewModel)()
            If items IsNot Nothing Then
                Return items.ToList
            ElseIf BursaryLK IsNot Nothing Then
                Return FilterLookup(Of LKBursaryViewModel)("Bursary", BursaryLK)
            End If
            Return Nothing
        End Get
    End Property

#End Region
#Region " RemissionLK - RemissionLK "
    ''' <summary>
    ''' Gets the Remission lookup list
    ''' </summary>
    Public Property RemissionLK As List(Of LKRemissionViewModel)
        Get

            ' Same sourcing rule as BursaryLK: the collection's list wins, and m_RemissionLK is
            ' used only for an item with no ParentCollection.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.RemissionLK
            End If

            Return m_RemissionLK
        End Get


        Set(value As List(Of LKRemissionViewModel))
            ' On a change this raises "Remission", so bindings on the Remission value re-read.
            If ChangePropertyValue(Of List(Of LKRemissionViewModel))(m_RemissionLK, value, "") Then
                RaisePropertyChanged("Remission")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Remission_IsChecked depends on this list: Nothing or zero entries blocks ticking, and
    ''' otherwise index 0 is selected. GetAvailableLK takes precedence over the FilterLookup result.
    ''' </summary>
    Public ReadOnly Property AvailableRemissionLK As List(Of LKRemissionViewModel)
        Get
            Dim items = GetAvailableLK(Of LKRemissionViewModel)()
            If items IsNot Nothing Then
                Return items.ToList
            ElseIf RemissionLK IsNot Nothing Then
                Return FilterLookup(Of LKRemissionViewModel)("Remission", RemissionLK)
            End If
            Return Nothing
        End Get
    End Property

#End Region
#Region " StudyItemLK - StudyItemLK "
    ''' <summary>
    ''' Gets the StudyItem lookup list
    ''' </summary>
    Public Property StudyItemLK As List(Of LKStudyItemViewModel)
        Get

            ' The collection's StudyItemLK wins; m_StudyItemLK is read only when the item has no
            ' ParentCollection.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.StudyItemLK
            End If

            Return m_StudyItemLK
        End Get


        Set(value As List(Of LKStudyItemViewModel))
            If ChangePropertyValue(Of List(Of LKStudyItemViewModel))(m_StudyItemLK, value, "") Then
                RaisePropertyChanged("StudyItem")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same fallback chain as the other Available lists: GetAvailableLK, then StudyItemLK filtered
    ''' for "StudyItem", then Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableStudyItemLK As List(Of LKStudyItemViewModel)
        Get
            Dim items = GetAvailableLK(Of LKStudyItemViewModel)()
            If items IsNot Nothing Then
                Return items.ToList
            ElseIf StudyItemLK IsNot Nothing Then
                Return FilterLookup(Of LKStudyItemViewModel)("StudyItem", StudyItemLK)
            End If
            Return Nothing
        End Get
    End Property

#End Region
#Region " SubsidyLK - SubsidyLK "
    ''' <summary>
    ''' Gets the Subsidy lookup list
    ''' </summary>
    Public Property SubsidyLK As List(Of LKSubsidyViewModel)
        Get

            ' The collection's SubsidyLK wins; m_SubsidyLK is read only when the item has no
            ' ParentCollection.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.SubsidyLK
            End If

            Return m_SubsidyLK
        End Get


        Set(value As List(Of LKSubsidyViewModel))
            If ChangePropertyValue(Of List(Of LKSubsidyViewModel))(m_SubsidyLK, value, "") Then
                RaisePropertyChanged("Subsidy")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Subsidy_IsChecked relies on this list in the same way Remission_IsChecked relies on
    ''' AvailableRemissionLK.
    ''' </summary>
    Public ReadOnly Property AvailableSubsidyLK As List(Of LKSubsidyViewModel)
        Get
            Dim items = GetAvailableLK(Of LKSubsidyViewModel)()
            If items IsNot Nothing Then
                Return items.ToList
            ElseIf SubsidyLK IsNot Nothing Then
                Return FilterLookup(Of LKSubsidyViewModel)("Subsidy", SubsidyLK)
            End If
            Return Nothing
        End Get
    End Property

#End Region
#End Region


#Region " Lookups in Lookup LKActivityPlanViewModel "

#Region " ActivityPlan_ActivityPlanDsc - ActivityPlanDsc "
    ''' <summary>
    ''' Read-only value taken from ActivityPlan_ActivityPlanLK. The ?. operator makes it Nothing
    ''' when no activity plan lookup entry is set.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ActivityPlanDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityPlanDsc Value)"
            End If
            Return ActivityPlan_ActivityPlanLK?.ActivityPlanDsc
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Label As String
        Get
            Dim Caption As String = ""
            ' The user override key carries the "ActivityPlan_" prefix, but the language lookup
            ' uses the unprefixed "ActivityPlanDsc" key.
            If Not UserGetLabelDsc("ActivityPlan_ActivityPlanDsc", Caption) Then
                Caption = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return Caption
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.BrowseMode
                            ' In VB a Nothing string compares equal to "", so browse mode hides
                            ' the description both when it is empty and when there is no activity
                            ' plan lookup entry.
                            If Me.ActivityPlan_ActivityPlanDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region " ActivityPlan_ServiceType - ServiceType "
    ''' <summary>
    ''' Service type read from the activity plan lookup entry; the Visible rule below never hides it
    ''' for being unset.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ServiceType")>
    Public ReadOnly Property ActivityPlan_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ActivityPlan_ActivityPlanLK?.ServiceType
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ServiceType_Label As String
        Get
            Dim Caption As String = ""
            If Not UserGetLabelDsc("ActivityPlan_ServiceType", Caption) Then
                Caption = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return Caption
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No browse-mode rule applies here, so Notspecified shows the field in every
                    ' view mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region " ActivityPlan_Debtor - Debtor "
    ''' <summary>
    ''' Nullable debtor read from the activity plan lookup entry; ?. yields Nothing when that entry
    ''' is missing.
    ''' </summary>
    <VSEditor("tblActivityPlan", "Debtor")>
    Public ReadOnly Property ActivityPlan_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ActivityPlan_ActivityPlanLK?.Debtor
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_Debtor_Label As String
        Get
            Dim Caption As String = ""
            If Not UserGetLabelDsc("ActivityPlan_Debtor", Caption) Then
                Caption = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return Caption
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.BrowseMode
                            ' Browse mode hides the debtor when it has no value, whether it is
                            ' unset on the plan or the plan lookup entry is missing.
                            If Not Me.ActivityPlan_Debtor.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region " ActivityPlan_ContactCategory - ContactCategory "
    ''' <summary>
    ''' Contact category read from the activity plan lookup entry; design mode returns 1.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ContactCategory")>
    Public ReadOnly Property ActivityPlan_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ActivityPlan_ActivityPlanLK?.ContactCategory
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ContactCategory_Label As String
        Get
            Dim Caption As String = ""
            If Not UserGetLabelDsc("ActivityPlan_ContactCategory", Caption) Then
                Caption = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return Caption
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.BrowseMode
                            ' Browse mode treats 0 as no category and hides the field; other modes
                            ' show it regardless.
                            If Me.ActivityPlan_ContactCategory = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region " ActivityPlan_VenueID - VenueID "
    ''' <summary>
    ''' Nullable venue read from the activity plan lookup entry, following the same pattern as
    ''' ActivityPlan_Debtor.
    ''' </summary>
    <VSEditor("tblActivityPlan", "VenueID")>
    Public ReadOnly Property ActivityPlan_VenueID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ActivityPlan_ActivityPlanLK?.VenueID
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_VenueID_Label As String
        Get
            Dim Caption As String = ""
            If Not UserGetLabelDsc("ActivityPlan_VenueID", Caption) Then
                Caption = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            End If
            Return Caption
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_VenueID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.BrowseMode
                            ' Browse mode hides the venue when it has no value.
                            If Not Me.ActivityPlan_VenueID.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region " ActivityPlan_StartDate - StartDate "
    ''' <summary>
    ''' Start date read from the activity plan lookup entry; design mode returns a fixed date.
    ''' </summary>
    <VSEditor("tblActivityPlan", "StartDate")>
    Public ReadOnly Property ActivityPlan_StartDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return ActivityPlan_ActivityPlanLK?.StartDate
        End Get
    End Property
    ''' <summary>
    ''' UserGetFormattedValue is tried first and fills FormattedValue by reference when it returns
    ''' True.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_StartDate_Formatted As String
        Get
            Dim FormattedValue = ""
            If UserGetFormattedValue("ActivityPlan_StartDate", FormattedValue) Then
                Return FormattedValue
            Else
                ' The default format uses the current UI culture with a two-digit day, an
                ' abbreviated month name and a two-digit year, so the month name follows the UI
                ' language.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", ActivityPlan_StartDate)
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_StartDate_Label As String
        Get
            Dim Caption As String = ""
            If Not UserGetLabelDsc("ActivityPlan_StartDate", Caption) Then
                Caption = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return Caption
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.BrowseMode
                            ' Comparing a Date to Nothing tests it against the Date default, so
                            ' browse mode hides an unset start date.
                            If Me.ActivityPlan_StartDate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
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

End Class
