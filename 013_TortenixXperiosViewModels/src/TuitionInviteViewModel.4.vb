' Adapts one tuition invite record to a bound editing form. It exposes the tuition subsidy field
' plus read-only details of the linked activity plan year, each with label, tooltip, formatted and
' visibility companions. Editable values are read from and written to ItemModel. When no item
' model is present, values come from the LK lookup view model instead. Lookup lists are taken from
' the parent collection when the item belongs to one, so sibling rows share them. Every label,
' formatted value and visibility getter first asks a user hook and falls back to built-in text or
' rules only when the hook returns no answer.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Public Properties"

#Region "TuitionInvite Properties"

    ''' <summary>
    ''' The value is resolved in this order: design mode returns a fixed value, then ItemModel if
    ''' present, then the LK lookup view model, and finally Nothing.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "TuitionSubsidy")>
    Public Overloads Property TuitionSubsidy As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' When ItemModel exists it is the only source, so a Nothing subsidy on the model
                ' yields Nothing even if the lookup view model holds a value.
                If ItemModel IsNot Nothing Then
                    If ItemModel.TuitionSubsidy IsNot Nothing Then
                        Return ItemModel.TuitionSubsidy
                    Else
                        Return Nothing
                    End If
                Else
                    ' Without an item model the value is read by name from the lookup row. The
                    ' string "TuitionSubsidy" must match the lookup's column name for this to
                    ' return anything.
                    If LKTuitionInviteViewModel IsNot Nothing Then
                        Return LKTuitionInviteViewModel.GetValue(Of Guid?)("TuitionSubsidy")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As Guid?)
            ' With no ItemModel the assignment is dropped silently: no change events, no modified
            ' flags and no PropertyModified call.
            If ItemModel IsNot Nothing Then
                ' The previous value is captured before ChangePropertyValue overwrites the model
                ' field, so PropertyModified receives the value as it was before the edit.
                Dim OldValue = ItemModel.TuitionSubsidy
                ' ChangePropertyValue reports whether the value differed. The extra notifications
                ' are needed because TuitionSubsidy_Visible depends on this value in SearchHidden
                ' mode, and the SubsidyLK selection mirrors it.
                If ChangePropertyValue(ItemModel.TuitionSubsidy, value, "TuitionSubsidy") Then
                    RaisePropertyChanged("TuitionSubsidy")
                    RaisePropertyChanged("TuitionSubsidy_Visible")
                    RaisePropertyChanged("TuitionSubsidy_SubsidyLK")
                End If

                ' These steps run even when ChangePropertyValue reported no change. Assigning the
                ' same value still flags the model, the collection (when attached) and this view
                ' model as modified.
                ItemModel.MarkAsModified()
                ' Only an attached item propagates the flag to its ParentCollection. A detached
                ' item marks only itself and its model.
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified(NameOf(TuitionSubsidy), OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Calls the user label hook first. Only if it returns False is the localised "TuitionSubsidy"
    ''' string used, with "Tuition Subsidy" as the default text.
    ''' </summary>
    Public ReadOnly Property TuitionSubsidy_Label As String
        Get
            Dim Dsc = ""
            If Me.UserGetLabelDsc("TuitionSubsidy", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("TuitionSubsidy", "Tuition Subsidy")
            Return Dsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the subsidy: checked means a subsidy is set, and unchecking clears it.
    ''' </summary>
    Public Property TuitionSubsidy_IsChecked As Boolean
        Get
            Return (Me.TuitionSubsidy IsNot Nothing)
        End Get
        Set(value As Boolean)
            ' Holds the pre-change checked state for the PropertyModified call at the end of the
            ' setter.
            Dim CurVal = Me.TuitionSubsidy IsNot Nothing
            If value = False Then
                Me.TuitionSubsidy = Nothing
            Else
                ' A Nothing list and an empty list are handled the same way. The user is told to
                ' define a subsidy first, and TuitionSubsidy stays unchanged.
                If Me.AvailableSubsidyLK Is Nothing OrElse Me.AvailableSubsidyLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Me.TuitionSubsidy_Label, "No 'Subsidys' found. Please close this form and define at least one 'Subsidy' in order to select this option")
                Else
                    ' Checking the box always selects the first available subsidy, even if one was
                    ' already set. The selection goes through TuitionSubsidy_SubsidyLK rather than
                    ' writing TuitionSubsidy directly.
                    Me.TuitionSubsidy_SubsidyLK = Me.AvailableSubsidyLK(0)
                    RaisePropertyChanged("TuitionSubsidy_SubsidyLK")
                End If
            End If
            ' These notifications are raised even when nothing was selected. The getter then
            ' re-reads TuitionSubsidy, so a checkbox ticked with no subsidies available reverts to
            ' unchecked.
            RaisePropertyChanged("TuitionSubsidy_IsChecked")
            RaisePropertyChanged("TuitionSubsidy_Visible")
            PropertyModified(NameOf(TuitionSubsidy_IsChecked), CurVal, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility resolves as follows: the user hook decides first, and Notspecified falls back to
    ''' a built-in rule. For example, in SearchHidden view mode with TuitionSubsidy = Nothing, the
    ''' result is False. In any other view mode, or with a value set, the result is True.
    ''' </summary>
    Public ReadOnly Property TuitionSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.SearchHidden AndAlso Me.TuitionSubsidy Is Nothing Then Return False
                    Return True
            End Select
            ' Reached only if the hook returns a value outside the three cases handled above, and
            ' such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins unless it is empty. In VB a Nothing string also compares equal
    ''' to "", so a missing tooltip falls back to the localised text too.
    ''' </summary>
    Public ReadOnly Property TuitionSubsidy_ToolTip As String
        Get
            Dim ToolTipText As String = Me.UserDefinedToolTip("TuitionSubsidy")
            If ToolTipText = "" Then ToolTipText = XperiosLanguage.GetLanguageString("TuitionSubsidy_ToolTip", "Enter Tuition Subsidy")
            Return ToolTipText
        End Get
    End Property

#End Region

#End Region

    ''' <summary>
    ''' Typed access to the base LKViewModel. It assumes the stored lookup view model is an
    ''' LKTuitionInviteViewModel, which InitLookupViewModel guarantees when it is the code that
    ''' supplied it.
    ''' </summary>
    Public ReadOnly Property LKTuitionInviteViewModel As LKTuitionInviteViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Without a parent collection there is no root to update, so callers must handle Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' Wires the item into its collection and parent before initialising. InitialiseViewModel runs
    ''' last so it sees the item model, the lookup view model and the attachment state already in
    ''' place.
    ''' </summary>
    Public Sub New(ParentCollection As TuitionInviteViewModelCollection, Attach As Boolean, ItemModel As IBaseModel,
                   Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        MyBase.New()
        Me.ParentListCollection = ParentCollection
        ' The parent view model is inherited from the collection. An item built without a
        ' collection has no parent view model.
        Me.ParentViewModel = If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentViewModel)
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        MyBase.ComplexViewModel = ComplexViewModel
        ' Attach = True dereferences ParentCollection, so it needs a non-Nothing collection.
        ' Constructing the item adds it to the collection's VmList, and constructing it twice adds
        ' it twice.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ' Fixed type description for this item kind, set before initialisation runs.
        Me.ItemTypeDsc = "TuitionInvites"
        Call Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Supplies an empty lookup view model of the concrete type. This keeps the
    ''' LKTuitionInviteViewModel cast valid when this method provides the lookup.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim LKViewMode = New LKTuitionInviteViewModel() With {
            .LKTuitionInviteModel = New LKTuitionInviteModel()
        }
        Me.LKViewModel = LKViewMode
    End Sub

#Region "Lookup Lists"

    ''' <summary>
    ''' Shared lookup list. When the item belongs to a collection, the collection's list is returned
    ''' and the local field is ignored. The backing field is read only for an item without a
    ''' ParentCollection.
    ''' </summary>
    Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ActivityRateLK
            Else
                Return m_ActivityRateLK
            End If
        End Get
        Set(value As List(Of LKActivityRateViewModel))
            ' The setter always writes the local field. The change notification uses the name
            ' "ActivityRate" rather than this property's own name.
            If ChangePropertyValue(m_ActivityRateLK, value, "") Then
                RaisePropertyChanged("ActivityRate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds the choices shown for the activity rate. A non-Nothing result from GetAvailableLK
    ''' takes priority, then the full list filtered under the "ActivityRate" key, and otherwise
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            Dim AvailableLK = Me.GetAvailableLK(Of LKActivityRateViewModel)()
            If AvailableLK IsNot Nothing Then
                ' ToList returns a new list, so callers can modify the result without affecting
                ' what GetAvailableLK holds.
                Return AvailableLK.ToList()
            ElseIf ActivityRateLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKActivityRateViewModel)("ActivityRate", ActivityRateLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same pattern as ActivityRateLK: the collection's list when there is a parent,
    ''' otherwise the local m_RemissionLK.
    ''' </summary>
    Public Property RemissionLK As List(Of LKRemissionViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.RemissionLK
            Else
                Return m_RemissionLK
            End If
        End Get
        Set(value As List(Of LKRemissionViewModel))
            If ChangePropertyValue(m_RemissionLK, value, "") Then
                RaisePropertyChanged("Remission")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Override from GetAvailableLK first, then the "Remission"-filtered full list, otherwise
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableRemissionLK As List(Of LKRemissionViewModel)
        Get
            Dim AvailableLK = Me.GetAvailableLK(Of LKRemissionViewModel)()
            If AvailableLK IsNot Nothing Then
                Return AvailableLK.ToList()
            ElseIf RemissionLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKRemissionViewModel)("Remission", RemissionLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same pattern: resource groups are shared through the parent collection and fall
    ''' back to the local field when standalone.
    ''' </summary>
    Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ResourceGroupLK
            Else
                Return m_ResourceGroupLK
            End If
        End Get
        Set(value As List(Of LKResourceGroupViewModel))
            If ChangePropertyValue(m_ResourceGroupLK, value, "") Then
                RaisePropertyChanged("ResourceGroup")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Override list first, then the "ResourceGroup" filter over ResourceGroupLK, otherwise
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            Dim AvailableLK = Me.GetAvailableLK(Of LKResourceGroupViewModel)()
            If AvailableLK IsNot Nothing Then
                Return AvailableLK.ToList()
            ElseIf ResourceGroupLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKResourceGroupViewModel)("ResourceGroup", ResourceGroupLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Subjects are read from the parent collection when there is one. The setter updates only the
    ''' local field and notifies "Subject".
    ''' </summary>
    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.SubjectLK
            Else
                Return m_SubjectLK
            End If
        End Get
        Set(value As List(Of LKSubjectViewModel))
            If ChangePropertyValue(m_SubjectLK, value, "") Then
                RaisePropertyChanged("Subject")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Override list first, then the "Subject" filter over SubjectLK, otherwise Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            Dim AvailableLK = Me.GetAvailableLK(Of LKSubjectViewModel)()
            If AvailableLK IsNot Nothing Then
                Return AvailableLK.ToList()
            ElseIf SubjectLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Subsidy list. TuitionSubsidy_IsChecked uses it indirectly through AvailableSubsidyLK.
    ''' </summary>
    Public Property SubsidyLK As List(Of LKSubsidyViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.SubsidyLK
            Else
                Return m_SubsidyLK
            End If
        End Get
        Set(value As List(Of LKSubsidyViewModel))
            If ChangePropertyValue(m_SubsidyLK, value, "") Then
                RaisePropertyChanged("Subsidy")
            End If
        End Set
    End Property

    ''' <summary>
    ''' TuitionSubsidy_IsChecked relies on this being Nothing or empty when no subsidy can be
    ''' chosen, and on the first entry as the default choice.
    ''' </summary>
    Public ReadOnly Property AvailableSubsidyLK As List(Of LKSubsidyViewModel)
        Get
            Dim AvailableLK = Me.GetAvailableLK(Of LKSubsidyViewModel)()
            If AvailableLK IsNot Nothing Then
                Return AvailableLK.ToList()
            ElseIf SubsidyLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKSubsidyViewModel)("Subsidy", SubsidyLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "ActivityPlanYear Properties"

    ''' <summary>
    ''' Each ActivityPlanYear property is a read-only projection of the selected activity plan year
    ''' lookup row. Nothing is cached, so every get reads the current selection again.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "ActivityPlan")>
    Public ReadOnly Property ActivityPlanYear_ActivityPlan As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' When no row is selected, the Nothing return is converted to the default value of
                ' the non-nullable Guid result type.
                Dim LK = ActivityPlanYear_ActivityPlanYearLK
                If LK Is Nothing Then
                    Return Nothing
                Else
                    Return LK.ActivityPlan
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label hook key includes the ActivityPlanYear prefix, but the language fallback uses the
    ''' shorter "ActivityPlan" key.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_ActivityPlan_Label As String
        Get
            Dim Dsc = ""
            If Me.UserGetLabelDsc("ActivityPlanYear_ActivityPlan", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            Return Dsc
        End Get
    End Property

    ''' <summary>
    ''' Unlike the nullable fields, this one has no SearchHidden rule, so Notspecified always shows
    ''' it.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityPlanYear", "AcademicYear")>
    Public ReadOnly Property ActivityPlanYear_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LK = ActivityPlanYear_ActivityPlanYearLK
                If LK Is Nothing Then
                    Return Nothing
                Else
                    Return LK.AcademicYear
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_AcademicYear_Label As String
        Get
            Dim Dsc = ""
            If Me.UserGetLabelDsc("ActivityPlanYear_AcademicYear", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Return Dsc
        End Get
    End Property

    ''' <summary>
    ''' Always shown unless the user hook returns Hide.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable, so a row with no activity rate yields Nothing. The visibility rule relies on that.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "ActivityRate")>
    Public ReadOnly Property ActivityPlanYear_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LK = ActivityPlanYear_ActivityPlanYearLK
                If LK Is Nothing Then
                    Return Nothing
                Else
                    Return LK.ActivityRate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_ActivityRate_Label As String
        Get
            Dim Dsc = ""
            If Me.UserGetLabelDsc("ActivityPlanYear_ActivityRate", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In SearchHidden mode the field is hidden when there is no selected row or
                    ' the row has no rate.
                    If ViewMode = ViewModeEnum.SearchHidden AndAlso Me.ActivityPlanYear_ActivityRate Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Holds a one-character code. The _Formatted companion turns the code into display text.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Frequency", MaxLength:=1)>
    Public ReadOnly Property ActivityPlanYear_Frequency As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "B"
            Else
                Dim LK = ActivityPlanYear_ActivityPlanYearLK
                If LK Is Nothing Then
                    Return Nothing
                Else
                    Return LK.Frequency
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Frequency_Formatted As String
        Get
            Dim FormattedValue = ""
            ' A user-formatted value replaces the built-in mapping completely. For example, the
            ' code "M" shows as "Monthly", while an unlisted code such as "X", or Nothing, shows
            ' as an empty string.
            If Me.UserGetFormattedValue("ActivityPlanYear_Frequency", FormattedValue) = False Then
                If ActivityPlanYear_Frequency Is Nothing Then
                    FormattedValue = ""
                Else
                    Select Case ActivityPlanYear_Frequency
                        Case "B"
                            FormattedValue = "BiWeekly"
                        Case "M"
                            FormattedValue = "Monthly"
                        Case "N"
                            FormattedValue = "None"
                        Case "W"
                            FormattedValue = "Weekly"
                        Case Else
                            FormattedValue = ""
                    End Select
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Frequency_Label As String
        Get
            Dim Dsc = ""
            If Me.UserGetLabelDsc("ActivityPlanYear_Frequency", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Frequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Frequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Nothing frequency equals "" under VB string comparison, so in SearchHidden
                    ' mode an unselected row hides this field as well.
                    If ViewMode = ViewModeEnum.SearchHidden AndAlso Me.ActivityPlanYear_Frequency = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for each individual option. The option names match the _Formatted mapping, and
    ''' Notspecified shows the option.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Frequency_BiWeekly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Frequency_BiWeekly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Frequency_Monthly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Frequency_Monthly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Frequency_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Frequency_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Frequency_Weekly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Frequency_Weekly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns 1. With no selected row the result is 0.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Discount")>
    Public ReadOnly Property ActivityPlanYear_Discount As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim LK = ActivityPlanYear_ActivityPlanYearLK
                If LK Is Nothing Then
                    Return 0
                Else
                    Return LK.Discount
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Discount_Formatted As String
        Get
            Dim FormattedValue = ""
            If Me.UserGetFormattedValue("ActivityPlanYear_Discount", FormattedValue) = False Then
                ' Uses the current culture's default formatting with no rounding, so a discount of
                ' 12.5 shows as "12.5" in cultures that use a dot separator.
                FormattedValue = String.Format("{0}", ActivityPlanYear_Discount)
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' The label hook uses "ActivityPlanYear_Discount", and the language fallback uses "Discount".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Discount_Label As String
        Get
            Dim Dsc = ""
            If Me.UserGetLabelDsc("ActivityPlanYear_Discount", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("Discount", "Discount")
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero is treated as empty, so in SearchHidden mode a genuine zero discount is
                    ' hidden the same way as a missing row.
                    If ViewMode = ViewModeEnum.SearchHidden AndAlso Me.ActivityPlanYear_Discount = 0 Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' One-character discount code, mapped to text by ActivityPlanYear_DiscountType_Formatted.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "DiscountType", MaxLength:=1)>
    Public ReadOnly Property ActivityPlanYear_DiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "N"
            Else
                Dim LK = ActivityPlanYear_ActivityPlanYearLK
                If LK Is Nothing Then
                    Return Nothing
                Else
                    Return LK.DiscountType
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_DiscountType_Formatted As String
        Get
            Dim FormattedValue = ""
            ' Built-in mapping: "P" gives "Percentage Discount", "V" gives "Value Discount", "N"
            ' gives "None", and any other code gives an empty string.
            If Me.UserGetFormattedValue("ActivityPlanYear_DiscountType", FormattedValue) = False Then
                If ActivityPlanYear_DiscountType Is Nothing Then
                    FormattedValue = ""
                Else
                    Select Case ActivityPlanYear_DiscountType
                        Case "N"
                            FormattedValue = "None"
                        Case "P"
                            FormattedValue = "Percentage Discount"
                        Case "V"
                            FormattedValue = "Value Discount"
                        Case Else
                            FormattedValue = ""
                    End Select
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_DiscountType_Label As String
        Get
            Dim Dsc = ""
            If Me.UserGetLabelDsc("ActivityPlanYear_DiscountType", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("DiscountType", "Discount Type")
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_DiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_DiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with Frequency, a Nothing code compares equal to "", so no selected row
                    ' hides the field in SearchHidden mode.
                    If ViewMode = ViewModeEnum.SearchHidden AndAlso Me.ActivityPlanYear_DiscountType = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The per-option visibility for discount types uses option names that follow the formatted
    ''' texts without spaces.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_DiscountType_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_DiscountType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_DiscountType_PercentageDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_DiscountType_PercentageDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_DiscountType_ValueDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_DiscountType_ValueDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' One-character status code of the activity plan year.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Status", MaxLength:=1)>
    Public ReadOnly Property ActivityPlanYear_Status As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "C"
            Else
                Dim LK = ActivityPlanYear_ActivityPlanYearLK
                If LK Is Nothing Then
                    Return Nothing
                Else
                    Return LK.Status
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Status_Formatted As String
        Get
            Dim FormattedValue = ""
            ' For example, status "D" gives "Draft". An unknown or missing code gives an empty
            ' string unless the user hook supplies a value.
            If Me.UserGetFormattedValue("ActivityPlanYear_Status", FormattedValue) = False Then
                If ActivityPlanYear_Status Is Nothing Then
                    FormattedValue = ""
                Else
                    Select Case ActivityPlanYear_Status
                        Case "C"
                            FormattedValue = "Confirmed"
                        Case "D"
                            FormattedValue = "Draft"
                        Case "P"
                            FormattedValue = "Pending"
                        Case Else
                            FormattedValue = ""
                    End Select
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Status_Label As String
        Get
            Dim Dsc = ""
            If Me.UserGetLabelDsc("ActivityPlanYear_Status", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("Status", "Status")
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In SearchHidden mode the field is hidden when there is no selected row or
                    ' the status is empty.
                    If ViewMode = ViewModeEnum.SearchHidden AndAlso Me.ActivityPlanYear_Status = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Option visibility for each status. Only an explicit Hide from the user hook removes an
    ''' option.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Status_Confirmed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Status_Confirmed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Status_Draft_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Status_Draft")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Status_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_Status_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

End Class
