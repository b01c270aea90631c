Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client


Partial Public Class StudyMemberItemViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Container for the Lookup table BursaryLK (Bursary) containing all the BursaryViewModels
    ''' </summary>   
    Private m_BursaryLK As List(Of LKBursaryViewModel)
    ''' <summary>
    ''' Container for the Lookup table RemissionLK (Remission) containing all the RemissionViewModels
    ''' </summary>   
    Private m_RemissionLK As List(Of LKRemissionViewModel)
    ''' <summary>
    ''' Container for the Lookup table StudyItemLK (Study Item) containing all the StudyItemViewModels
    ''' </summary>   
    Private m_StudyItemLK As List(Of LKStudyItemViewModel)
    ''' <summary>
    ''' Container for the Lookup table SubsidyLK (Subsidy) containing all the SubsidyViewModels
    ''' </summary>   
    Private m_SubsidyLK As List(Of LKSubsidyViewModel)
    Private m_ActivityPlan_ActivityPlanLK As LKActivityPlanViewModel
    Private m_Bursary1_BursaryLK As LKBursaryViewModel
    Private m_Bursary2_BursaryLK As LKBursaryViewModel
    Private m_Remission_RemissionLK As LKRemissionViewModel
    Private m_StudyItem_StudyItemLK As LKStudyItemViewModel
    Private m_StudyMember_StudyMemberLK As LKStudyMemberViewModel
    Private m_Subsidy_SubsidyLK As LKSubsidyViewModel
    Private m_GoodsValue As Decimal
    Private m_VATValue As Decimal

#Region "  "
#Region " --- Public Direct Access Properties --- "


    ''' <summary>
    ''' Gets the collection to which the ItemModel belongs
    ''' </summary>
    ''' <returns>StudyMemberItemViewModelCollection</returns>    
    Public Overloads ReadOnly Property ParentCollection As StudyMemberItemViewModelCollection
        Get
            ' Returns ParentListCollection as this item's own collection type. The setters below
            ' touch it only when Attached.
            Return ParentListCollection
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets The StudyMemberItemModel
    ''' </summary>
    ''' <value>The underlying Model as StudyMemberItemModel</value>
    ''' <returns>StudyMemberItemModel</returns>
    ''' <remarks>Internally a <see cref="StudyMemberItemViewModel">StudyMemberItemModel</see></remarks>
    Public Overloads Property ItemModel As StudyMemberItemModel
        Get
            ' CType throws InvalidCastException if ItemModelBase holds a different model type.
            ' Nothing passes through as Nothing.
            Return CType(ItemModelBase, StudyMemberItemModel)
        End Get
        Set(value As StudyMemberItemModel)
            ItemModelBase = value
        End Set
    End Property

#Region " ActivityPlan "

    ''' <summary>
    ''' Gets or sets the Field Value for ActivityPlan as System.Nullable(Of Guid) or Nothing if ItemModel is Nothing
    ''' </summary>
    ''' <value>ActivityPlan datatype should be System.Nullable(Of Guid)</value>
    ''' <returns>System.Nullable(Of Guid)</returns>
    <VSEditor("tblStudyMemberItem", "ActivityPlan")>
    Public Property ActivityPlan As System.Nullable(Of Guid)
        Get
            ' In design mode there is no model, so a fixed value is returned and neither source is
            ' read. HasValue is True there, so the field shows as checked and visible.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Read order is ItemModel first, then LKStudyMemberItemViewModel by field name, and
            ' otherwise Nothing.
            If ItemModel IsNot Nothing Then
                If ItemModel.ActivityPlan.HasValue _
                Then
                    Return ItemModel.ActivityPlan
                Else
                    Return Nothing
                End If
            ElseIf LKStudyMemberItemViewModel IsNot Nothing Then
                Return LKStudyMemberItemViewModel.GetValue(Of System.Nullable(Of Guid))("ActivityPlan")
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Without an ItemModel the assignment is dropped, even when the getter reads from
            ' LKStudyMemberItemViewModel, so that fallback can only be read.
            If ItemModel IsNot Nothing Then
                ' Captured before the change so that PropertyModified receives the old value, not
                ' the new one.
                Dim DataModelPreviousValue = ItemModel.ActivityPlan
                'Set the Model value, trapping for a change in the Model value
                If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.ActivityPlan, value,
                       "ActivityPlan") Then
                    'Value was changed so raise the NotifyPropertyChanged event and Raise Calculated Fields
                    RaisePropertyChanged("ActivityPlan")
                    ' In View mode ActivityPlan_Visible follows HasValue, so it has to be raised
                    ' together with the value.
                    RaisePropertyChanged("ActivityPlan_Visible")
                    RaisePropertyChanged("ActivityPlan_ActivityPlanLK")
                End If
                ' This runs even when ChangePropertyValue reports no change, so assigning the
                ' value already held still marks the model, the collection and this view model as
                ' modified.
                ItemModel.MarkAsModified()
                'A Property within the Model changed, so indicate that the Collection contains a change
                If Attached Then
                    ' ParentCollection is touched only when Attached. A detached item changes only
                    ' its own flags.
                    ParentCollection.Modified = True
                End If
                'A Property in the ViewModel changed, so indicate that the ViewModel was modified
                Modified = True
                'Check if the Form must modified
                PropertyModified("ActivityPlan", DataModelPreviousValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the Short Dsc label for <strong>Activity Plan</strong>.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>The default value is 'Activity Plan'.
    ''' </remarks>
    Public ReadOnly Property ActivityPlan_Label As String
        Get
            'Try and get UserDefined Table/Field Label
            Dim Item As String = ""
            ' A user-defined label, when UserGetLabelDsc finds one, wins. Otherwise the language
            ' string keyed by the field name is used, with 'Activity Plan' as the default text.
            If UserGetLabelDsc("ActivityPlan", Item) Then Return Item
            Return XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
        End Get
    End Property


    ''' <summary>
    ''' Unchecking clears ActivityPlan. Checking assigns no plan here, so the getter keeps returning
    ''' False until ActivityPlan gets a value.
    ''' </summary>
    Public Property ActivityPlan_IsChecked As Boolean
        Get
            Return Me.ActivityPlan.HasValue
        End Get
        Set(value As Boolean)
            ' Read before the value is cleared, so PropertyModified sees the state prior to this
            ' change.
            Dim PreviousValue As Boolean = Me.ActivityPlan.HasValue
            'Selecting an Attribute Option for the ActivityPlan_
            If Not value Then
                'Not Selected
                Me.ActivityPlan = Nothing
            End If
            'RaisePropertyChanged Events
            RaisePropertyChanged("ActivityPlan_IsChecked")
            ' Visibility is raised because in View mode it follows HasValue, which the clearing
            ' above may have changed.
            RaisePropertyChanged("ActivityPlan_Visible")
            'Check if the Form must modified
            PropertyModified("ActivityPlan_IsChecked", PreviousValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            ' Hide and Show from user code override everything. Only Notspecified falls through to
            ' the default rule below.
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty field is hidden. In every other mode it is shown even
                    ' when empty.
                    If ViewMode = ViewModeEnum.View Then
                        'Only show if has a value
                        Return Me.ActivityPlan.HasValue()
                    End If
                    Return True
            End Select
            ' Reached only for a CheckVisibilityEnum value other than the three handled above.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Control ToolTip for <strong>Activity Plan</strong>.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>The default value is 'Enter Activity Plan'.
    ''' </remarks>
    Public ReadOnly Property ActivityPlan_ToolTip As String
        Get
            'Try and get UserDefined Table/Field ToolTip
            Dim Item As String = UserDefinedToolTip("ActivityPlan")
            ' In Visual Basic string comparison, Nothing equals "", so a missing user tooltip and
            ' an empty one both fall back to the language string.
            If Item = "" Then Return XperiosLanguage.GetLanguageString("ActivityPlan_ToolTip", "Enter Activity Plan")
            Return Item
        End Get
    End Property

#End Region

#Region " Bursary1 "

    ''' <summary>
    ''' Gets or sets the Field Value for Bursary1 as System.Nullable(Of Guid) or Nothing if ItemModel is Nothing
    ''' </summary>
    ''' <value>Bursary1 datatype should be System.Nullable(Of Guid)</value>
    ''' <returns>System.Nullable(Of Guid)</returns>
    <VSEditor("tblStudyMemberItem", "Bursary1")>
    Public Property Bursary1 As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Bursary1.HasValue _
                Then
                    Return ItemModel.Bursary1
                Else
                    Return Nothing
                End If
            ElseIf LKStudyMemberItemViewModel IsNot Nothing Then
                Return LKStudyMemberItemViewModel.GetValue(Of System.Nullable(Of Guid))("Bursary1")
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                Dim DataModelPreviousValue = ItemModel.Bursary1
                'Set the Model value, trapping for a change in the Model value
                If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.Bursary1, value,
                       "Bursary1") Then
                    'Value was changed so raise the NotifyPropertyChanged event and Raise Calculated Fields
                    RaisePropertyChanged("Bursary1")
                    ' In View mode Bursary1_Visible follows HasValue, so it is raised together
                    ' with the value.
                    RaisePropertyChanged("Bursary1_Visible")
                    RaisePropertyChanged("Bursary1_BursaryLK")
                End If
                ' As with ActivityPlan, this runs even when the value was unchanged.
                ItemModel.MarkAsModified()
                'A Property within the Model changed, so indicate that the Collection contains a change
                If Attached Then
                    ParentCollection.Modified = True
                End If
                'A Property in the ViewModel changed, so indicate that the ViewModel was modified
                Modified = True
                'Check if the Form must modified
                PropertyModified("Bursary1", DataModelPreviousValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the Short Dsc label for <strong>Bursary 1</strong>.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>The default value is 'Bursary 1'.
    ''' </remarks>
    Public ReadOnly Property Bursary1_Label As String
        Get
            'Try and get UserDefined Table/Field Label
            Dim Item As String = ""
            If UserGetLabelDsc("Bursary1", Item) Then Return Item
            Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
        End Get
    End Property


    ''' <summary>
    ''' Reflects only whether Bursary1 holds a value. Unchecking clears it, and checking picks a
    ''' default bursary as below.
    ''' </summary>
    Public Property Bursary1_IsChecked As Boolean
        Get
            Return Me.Bursary1.HasValue
        End Get
        Set(value As Boolean)
            ' Read before any change, so PropertyModified sees the state prior to this call.
            Dim PreviousValue As Boolean = Me.Bursary1.HasValue
            'Selecting an Attribute Option for the Bursary1_
            If Not value Then
                'Not Selected
                Me.Bursary1 = Nothing
            ElseIf Me.AvailableBursaryLK Is Nothing OrElse Me.AvailableBursaryLK.Count = 0 Then
                ' With no bursaries available the value stays empty. The IsChecked event raised
                ' below then makes the bound check box read HasValue again and fall back to
                ' unchecked.
                DisplayMessage("Select " & Me.Bursary1_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
            Else
                ' Checking the box always selects the first entry of AvailableBursaryLK, even when
                ' Bursary1 already holds a value, so checking it again replaces an earlier choice
                ' with that first entry.
                Me.Bursary1_BursaryLK = Me.AvailableBursaryLK.Item(0)
                ' Raised here as well, so the bound selector shows the bursary just picked.
                RaisePropertyChanged("Bursary1_BursaryLK")
            End If
            'RaisePropertyChanged Events
            RaisePropertyChanged("Bursary1_IsChecked")
            ' In View mode visibility follows HasValue, so it is raised after every change of the
            ' check box.
            RaisePropertyChanged("Bursary1_Visible")
            'Check if the Form must modified
            PropertyModified("Bursary1_IsChecked", PreviousValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        'Only show if has a value
                        Return Me.Bursary1.HasValue()
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Control ToolTip for <strong>Bursary 1</strong>.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>The default value is 'Enter Bursary 1'.
    ''' </remarks>
    Public ReadOnly Property Bursary1_ToolTip As String
        Get
            'Try and get UserDefined Table/Field ToolTip
            Dim Item As String = UserDefinedToolTip("Bursary1")
            If Item = "" Then Return XperiosLanguage.GetLanguageString("Bursary1_ToolTip", "Enter Bursary 1")
            Return Item
        End Get
    End Property

#End Region

#Region " Bursary1Amt "


    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            'Try and get UserDefined Formatted value
            Dim Value As String = ""
            If UserGetFormattedValue("Bursary1Amt", Value) Then Return Value
            ' {0:c} uses the current culture's currency format. For example, 1234.5 shows as
            ' "$1,234.50" under en-US and "£1,234.50" under en-GB. A user-defined formatted value,
            ' when found, is returned instead.
            Return String.Format("{0:c}", Bursary1Amt)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Field Value for Bursary1Amt as Decimal or Nothing if ItemModel is Nothing
    ''' </summary>
    ''' <value>Bursary1Amt datatype should be Decimal</value>
    ''' <returns>Decimal</returns>
    <VSEditor("tblStudyMemberItem", "Bursary1Amt")>
    Public Property Bursary1Amt As Decimal
        Get
            ' In design mode a fixed 1 is returned and no model is read. Being non-zero, it keeps
            ' the field visible and gives the formatted text something to show.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Bursary1Amt
            ElseIf LKStudyMemberItemViewModel IsNot Nothing Then
                Return LKStudyMemberItemViewModel.GetValue(Of Decimal)("Bursary1Amt")
            Else
                ' Nothing converts to 0 for a Decimal, so when there is neither source the amount
                ' reads as zero and is hidden in View mode.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim DataModelPreviousValue = ItemModel.Bursary1Amt
                'Set the Model value, trapping for a change in the Model value
                If ChangePropertyValue(Of Decimal)(ItemModel.Bursary1Amt, value,
                       "Bursary1Amt") Then
                    'Value was changed so raise the NotifyPropertyChanged event and Raise Calculated Fields
                    RaisePropertyChanged("Bursary1Amt")
                    ' Only the value and its formatted text are raised here. Bursary1Amt_Visible
                    ' is not raised, even though in View mode it depends on the amount.
                    RaisePropertyChanged("Bursary1Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                'A Property within the Model changed, so indicate that the Collection contains a change
                If Attached Then
                    ParentCollection.Modified = True
                End If
                'A Property in the ViewModel changed, so indicate that the ViewModel was modified
                Modified = True
                'Check if the Form must modified
                PropertyModified("Bursary1Amt", DataModelPreviousValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the Short Dsc label for <strong>Bursary 1 Amt</strong>.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>The default value is 'Bursary 1 Amt'.
    ''' </remarks>
    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            'Try and get UserDefined Table/Field Label
            Dim Item As String = ""
            If UserGetLabelDsc("Bursary1Amt", Item) Then Return Item
            Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
        End Get
    End Property


    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        'Only show if has a value
                        Return Me.Bursary1Amt <> 0
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Control ToolTip for <strong>Bursary 1 Amt</strong>.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>The default value is 'Enter Bursary 1 Amt'.
    ''' </remarks>
    Public ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            'Try and get UserDefined Table/Field ToolTip
            Dim Item As String = UserDefinedToolTip("Bursary1Amt")
            If Item = "" Then Return XperiosLanguage.GetLanguageString("Bursary1Amt_ToolTip", "Enter Bursary 1 Amt")
            Return Item
        End Get
    End Property

#End Region

#Region " Bursary2 "

    ''' <summary>
    ''' Gets or sets the Field Value for Bursary2 as System.Nullable(Of Guid) or Nothing if ItemModel is Nothing
    ''' </summary>
    ''' <value>Bursary2 datatype should be System.Nullable(Of Guid)</value>
    ''' <returns>System.Nullable(Of Guid)</returns>
    <VSEditor("tblStudyMemberItem", "Bursary2")>
    Public Property Bursary2 As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Bursary2.HasValue _
                Then
                    Return ItemModel.Bursary2
                Else
                    Return Nothing
                End If
            ElseIf LKStudyMemberItemViewModel IsNot Nothing Then
                Return LKStudyMemberItemViewModel.GetValue(Of System.Nullable(Of Guid))("Bursary2")
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                Dim DataModelPreviousValue = ItemModel.Bursary2
                'Set the Model value, trapping for a change in the Model value
                If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.Bursary2, value,
                       "Bursary2") Then
                    'Value was changed so raise the NotifyPropertyChanged event and Raise Calculated Fields
                    RaisePropertyChanged("Bursary2")
                    RaisePropertyChanged("Bursary2_Visible")
                    RaisePropertyChanged("Bursary2_BursaryLK")
                End If
                ' As with ActivityPlan, this runs even when the value was unchanged.
                ItemModel.MarkAsModified()
                'A Property within the Model changed, so indicate that the Collection contains a change
                If Attached Then
                    ParentCollection.Modified = True
                End If
                'A Property in the ViewModel changed, so indicate that the ViewModel was modified
                Modified = True
                'Check if the Form must modified
                PropertyModified("Bursary2", DataModelPreviousValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the Short Dsc label for <strong>Bursary 2</strong>.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>The default value is 'Bursary 2'.
    ''' </remarks>
    Public ReadOnly Property Bursary2_Label As String
        Get
            'Try and get UserDefined Table/Field Label
            Dim Item As String = ""
            If UserGetLabelDsc("Bursary2", Item) Then Return Item
            Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
        End Get
    End Property


    ''' <summary>
    ''' Same rules as Bursary1_IsChecked, applied to Bursary2.
    ''' </summary>
    Public Property Bursary2_IsChecked As Boolean
        Get
            Return Me.Bursary2.HasValue
        End Get
        Set(value As Boolean)
            Dim PreviousValue As Boolean = Me.Bursary2.HasValue
            'Selecting an Attribute Option for the Bursary2_
            If Not value Then
                'Not Selected
                Me.Bursary2 = Nothing
            ElseIf Me.AvailableBursaryLK Is Nothing OrElse Me.AvailableBursaryLK.Count = 0 Then
                ' With no bursaries available Bursary2 stays empty, and the IsChecked event below
                ' makes the check box fall back to unchecked.
                DisplayMessage("Select " & Me.Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
            Else
                ' Always selects the first available bursary, replacing any earlier Bursary2
                ' choice.
                Me.Bursary2_BursaryLK = Me.AvailableBursaryLK.Item(0)
                RaisePropertyChanged("Bursary2_BursaryLK")
            End If
            'RaisePropertyChanged Events
            RaisePropertyChanged("Bursary2_IsChecked")
            RaisePropertyChanged("Bursary2_Visible")
            'Check if the Form must modified
            PropertyModified("Bursary2_IsChecked", PreviousValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        'Only show if has a value
                        Return Me.Bursary2.HasValue()
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Control ToolTip for <strong>Bursary 2</strong>.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>The default value is 'Enter Bursary 2'.
    ''' </remarks>
    Public ReadOnly Property Bursary2_ToolTip As String
        Get
            'Try and get UserDefined Table/Field ToolTip
            Dim Item As String = UserDefinedToolTip("Bursary2")
            If Item = "" Then Return XperiosLanguage.GetLanguageString("Bursary2_ToolTip", "Enter Bursary 2")
            Return Item
        End Get
    End Property

#End Region

#Region " Bursary2Amt "


    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            'Try and get UserDefined Formatted value
            Dim Value As String = ""
            If UserGetFormattedValue("Bursary2Amt", Value) Then Return Value
            ' Uses the current culture's currency format unless a user-defined formatted value is
            ' found.
            Return String.Format("{0:c}", Bursary2Amt)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Field Value for Bursary2Amt as Decimal or Nothing if ItemModel is Nothing
    ''' </summary>
    ''' <value>Bursary2Amt datatype should be Decimal</value>
    ''' <returns>Decimal</returns>
    <VSEditor("tblStudyMemberItem", "Bursary2Amt")>
    Public Property Bursary2Amt As Decimal
        Get
            ' In design mode a fixed 1 is returned and no model is read.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Bursary2Amt
            ElseIf LKStudyMemberItemViewModel IsNot Nothing Then
                Return LKStudyMemberItemViewModel.GetValue(Of Decimal)("Bursary2Amt")
            Else
                ' Nothing converts to 0 here, so with neither source the amount reads as zero.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim DataModelPreviousValue = ItemModel.Bursary2Amt
                'Set the Model value, trapping for a change in the Model value
                If ChangePropertyValue(Of Decimal)(ItemModel.Bursary2Amt, value,
                       "Bursary2Amt") Then
                    'Value was changed so raise the NotifyPropertyChanged event and Raise Calculated Fields
                    RaisePropertyChanged("Bursary2Amt")
                    ' Only the value and its formatted text are raised here. Bursary2Amt_Visible
                    ' is not raised.
                    RaisePropertyChanged("Bursary2Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                'A Property within the Model changed, so indicate that the Collection contains a change
                If Attached Then
                    ParentCollection.Modified = True
                End If
                'A Property in the ViewModel changed, so indicate that the ViewModel was modified
                Modified = True
                'Check if the Form must modified
                PropertyModified("Bursary2Amt", DataModelPreviousValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the Short Dsc label for <strong>Bursary 2 Amt</strong>.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>The default value is 'Bursary 2 Amt'.
    ''' </remarks>
    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            'Try and get UserDefined Table/Field Label
            Dim Item As String = ""
            If UserGetLabelDsc("Bursary2Amt", Item) Then Return Item
            Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
        End Get
    End Property


    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        'Only show if has a value
                        Return Me.Bursary2Amt <> 0
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Control ToolTip for <strong>Bursary 2 Amt</strong>.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>The default value is 'Enter Bursary 2 Amt'.
    ''' </remarks>
    Public ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            'Try and get UserDefined Table/Field ToolTip
            Dim Item As String = UserDefinedToolTip("Bursary2Amt")
            If Item = "" Then Return XperiosLanguage.GetLanguageString("Bursary2Amt_ToolTip", "Enter Bursary 2 Amt")
            Return Item
        End Get
    End Property

#End Region

#Region " Cost "


    Public ReadOnly Property Cost_Formatted As String
        Get
            'Try and get UserDefined Formatted value
            Dim Value As String = ""
            If UserGetFormattedValue("Cost", Value) Then Return Value
            ' Uses the current culture's currency format unless a user-defined formatted value is
            ' found.
            Return String.Format("{0:c}", Cost)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Field Value for Cost as Decimal or Nothing if ItemModel is Nothing
    ''' </summary>
    ''' <value>Cost datatype should be Decimal</value>
    ''' <returns>Decimal</returns>
    <VSEditor("tblStudyMemberItem", "Cost")>
    Public Property Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Cost
            ElseIf LKStudyMemberItemViewModel IsNot Nothing Then
                Return LKStudyMemberItemViewModel.GetValue(Of Decimal)("Cost")
            Else
                ' Nothing converts to 0 for a Decimal, so with neither source the cost reads as
                ' zero and is hidden in View mode.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim DataModelPreviousValue = ItemModel.Cost
                'Set the Model value, trapping for a change in the Model value
                If ChangePropertyValue(Of Decimal)(ItemModel.Cost, value,
                       "Cost") Then
                    'Value was changed so raise the NotifyPropertyChanged event and Raise Calculated Fields
                    RaisePropertyChanged("Cost")
                    ' Only the value and its formatted text are raised here. Cost_Visible is not
                    ' raised.
                    RaisePropertyChanged("Cost_Formatted")
                End If
                ItemModel.MarkAsModified()
                'A Property within the Model changed, so indicate that the Collection contains a change
                If Attached Then
                    ParentCollection.Modified = True
                End If
                'A Property in the ViewModel changed, so indicate that the ViewModel was modified
                Modified = True
                'Check if the Form must modified
                PropertyModified("Cost", DataModelPreviousValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the Short Dsc label for <strong>Cost</strong>.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>The default value is 'Cost'.
    ''' </remarks>
    Public ReadOnly Property Cost_Label As String
        Get
            'Try and get UserDefined Table/Field Label
            Dim Item As String = ""
            If UserGetLabelDsc("Cost", Item) Then Return Item
            Return XperiosLanguage.GetLanguageString("Cost", "Cost")
        End Get
    End Property


    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode only a cost of exactly zero is hidden.
                    If ViewMode = ViewModeEnum.View Then
                        'Only show if has a value
                        Return Me.Cost <> 0
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Control ToolTip for <strong>Cost</strong>.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>The default value is 'Enter Cost'.
    ''' </remarks>
    Public ReadOnly Property Cost_ToolTip As String
        Get
            'Try and get UserDefined Table/Field ToolTip
            Dim Item As String = UserDefinedToolTip("Cost")
            If Item = "" Then Return XperiosLanguage.GetLanguageString("Cost_ToolTip", "Enter Cost")
            Return Item
        End Get
    End Property

#End Region

#Region " Discount "


    Public ReadOnly Property Discount_Formatted As String
        Get
            'Try and get UserDefined Formatted value
            Dim Value As String = ""
            If UserGetFormattedValue("Discount", Value) Then Return Value
            ' Uses the current culture's currency format unless a user-defined formatted value is
            ' found.
            Return String.Format("{0:c}", Discount)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Field Value for Discount as Decimal or Nothing if ItemModel is Nothing
    ''' </summary>
    ''' <value>Discount datatype should be Decimal</value>
    ''' <returns>Decimal</returns>
    <VSEditor("tblStudyMemberItem", "Discount")>
    Public Property Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Discount
            ElseIf LKStudyMemberItemViewModel IsNot Nothing Then
                Return LKStudyMemberItemViewModel.GetValue(Of Decimal)("Discount")
            Else
                ' Nothing converts to 0 for a Decimal, so with neither source the discount reads
                ' as zero and is hidden in View mode.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim DataModelPreviousValue = ItemModel.Discount
                'Set the Model value, trapping for a change in the Model value
                If ChangePropertyValue(Of Decimal)(ItemModel.Discount, value,
                       "Discount") Then
                    'Value was changed so raise the NotifyPropertyChanged event and Raise Calculated Fields
                    RaisePropertyChanged("Discount")
                    ' Only the value and its formatted text are raised here. Discount_Visible is
                    ' not raised.
                    RaisePropertyChanged("Discount_Formatted")
                End If
                ItemModel.MarkAsModified()
                'A Property within the Model changed, so indicate that the Collection contains a change
                If Attached Then
                    ParentCollection.Modified = True
                End If
                'A Property in the ViewModel changed, so indicate that the ViewModel was modified
                Modified = True
                'Check if the Form must modified
                PropertyModified("Discount", DataModelPreviousValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the Short Dsc label for <strong>Discount</strong>.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>The default value is 'Discount'.
    ''' </remarks>
    Public ReadOnly Property Discount_Label As String
        Get
            'Try and get UserDefined Table/Field Label
            Dim Item As String = ""
            If UserGetLabelDsc("Discount", Item) Then Return Item
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property


    Public ReadOnly Property Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode only a discount of exactly zero is hidden.
                    If ViewMode = ViewModeEnum.View Then
                        'Only show if has a value
                        Return Me.Discount <> 0
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Control ToolTip for <strong>Discount</strong>.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>The default value is 'Enter Discount'.
    ''' </remarks>
    Public ReadOnly Property Discount_ToolTip As String
        Get
            'Try and get UserDefined Table/Field ToolTip
            Dim Item As String = UserDefinedToolTip("Discount")
            If Item = "" Then Return XperiosLanguage.GetLanguageString("Discount_ToolTip", "Enter Discount")
            Return Item
        End Get
    End Property

#End Region

#Region " DiscountDsc "


    ''' <summary>
    ''' Gets or sets the Field Value for DiscountDsc as String or Nothing if ItemModel is Nothing
    ''' </summary>
    ''' <value>DiscountDsc datatype should be String</value>
    ''' <returns>String</returns>
    <VSEditor("tblStudyMemberItem", "DiscountDsc", MaxLength:=255)>
    Public Property DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.DiscountDsc
            ElseIf LKStudyMemberItemViewModel IsNot Nothing Then
                Return LKStudyMemberItemViewModel.GetValue(Of String)("DiscountDsc")
            Else
                ' With neither source this returns Nothing, which DiscountDsc_Visible treats the
                ' same as an empty string.
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored and flags no change, so the description can be cleared
            ' only by assigning an empty string. The setter itself applies no check for the
            ' MaxLength of 255 given in the attribute.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                ' Captured before the change so that PropertyModified receives the old
                ' description.
                Dim DataModelPreviousValue = ItemModel.DiscountDsc
                'Set the Model value, trapping for a change in the Model value
                If ChangePropertyValue(Of String)(ItemModel.DiscountDsc, value,
                       "DiscountDsc") Then
                    'Value was changed so raise the NotifyPropertyChanged event
                    RaisePropertyChanged("DiscountDsc")
                End If
                ' Runs even when the text was unchanged, so any non-Nothing assignment marks the
                ' record modified.
                ItemModel.MarkAsModified()
                'A Property within the Model changed, so indicate that the Collection contains a change
                If Attached Then
                    ParentCollection.Modified = True
                End If
                'A Property in the ViewModel changed, so indicate that the ViewModel was modified
                Modified = True
                'Check if the Form must modified
                PropertyModified("DiscountDsc", DataModelPreviousValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the Short Dsc label for <strong>Discount</strong>.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>The default value is 'Discount'.
    ''' </remarks>
    Public ReadOnly Property DiscountDsc_Label As String
        Get
            'Try and get UserDefined Table/Field Label
            Dim Item As String = ""
            If UserGetLabelDsc("DiscountDsc", Item) Then Return Item
            ' The default text 'Discount' is the same as the Discount field's default. It sits
            ' under its own key "DiscountDsc", so the two labels can be worded differently.
            Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
        End Get
    End Property


    Public ReadOnly Property DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Visual Basic, Nothing and "" compare as equal, so a missing description
                    ' and an empty one are both hidden in View mode.
                    If ViewMode = ViewModeEnum.View Then
                        'Only show if has a value
                        Return Me.DiscountDsc <> ""
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Control ToolTip for <strong>Discount</strong>.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>The default value is 'Enter Discount'.
    ''' </remarks>
    Public ReadOnly Property DiscountDsc_ToolTip As String
        Get
            'Try and get UserDefined Table/Field ToolTip
            Dim Item As String = UserDefinedToolTip("DiscountDsc")
            If Item = "" Then Return XperiosLanguage.GetLanguageString("DiscountDsc_ToolTip", "Enter Discount")
            Return Item
        End Get
    End Property

#End Region

#Region " Narrative "


    ''' <summary>
    ''' Gets or sets the Field Value for Narrative as String or Nothing if ItemModel is Nothing
    ''' </summary>
    ''' <value>Narrative datatype should be String</value>
    ''' <returns>String</returns>
    <VSEditor("tblStudyMemberItem", "Narrative", MaxLength:=100)>
    Public Property Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Narrative
            ElseIf LKStudyMemberItemViewModel IsNot Nothing Then
                Return LKStudyMemberItemViewModel.GetValue(Of String)("Narrative")
            Else
                ' With neither source this returns Nothing, which Narrative_Visible treats the
                ' same as an empty string.
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored and flags no change, so the narrative can be cleared
            ' only with an empty string. The setter itself applies no check for the MaxLength of
            ' 100.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim DataModelPreviousValue = ItemModel.Narrative
                'Set the Model value, trapping for a change in the Model value
                If ChangePropertyValue(Of String)(ItemModel.Narrative, value,
                       "Narrative") Then
                    'Value was changed so raise the NotifyPropertyChanged event
                    RaisePropertyChanged("Narrative")
                End If
                ' Runs even when the text was unchanged, so any non-Nothing assignment marks the
                ' record modified.
                ItemModel.MarkAsModified()
                'A Property within the Model changed, so indicate that the Collection contains a change
                If Attached Then
                    ParentCollection.Modified = True
                End If
                'A Property in the ViewModel changed, so indicate that the ViewModel was modified
                Modified = True
                'Check if the Form must modified
                PropertyModified("Narrative", DataModelPreviousValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the Short Dsc label for <strong>Narrative</strong>.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>The default value is 'Narrative'.
    ''' </remarks>
    Public ReadOnly Property Narrative_Label As String
        Get
            'Try and get UserDefined Table/Field Label
            Dim Item As String = ""
            If UserGetLabelDsc("Narrative", Item) Then Return Item
            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
        End Get
    End Property


    Public ReadOnly Property Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Visual Basic, Nothing and "" compare as equal, so a missing narrative and
                    ' an empty one are both hidden in View mode.
                    If ViewMode = ViewModeEnum.View Then
                        'Only show if has a value
                        Return Me.Narrative <> ""
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the UI Control ToolTip for <strong>Narrative</strong>.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>The default value is 'Enter Narrative'.
    ''' </remarks>
    Public ReadOnly Property Narrative_ToolTip As String
        Get
            'Try and get UserDefined Table/Field ToolTip
            Dim Item As String = UserDefinedToolTip("Narrative")
            If Item = "" Then Return XperiosLanguage.GetLanguageString("Narrative_ToolTip", "Enter Narrative")
            Return Item
        End Get
    End Property

#End Region

#End Region
#End Region
End Class
