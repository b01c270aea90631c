' Exposes one configuration record as bindable view-model properties, each wrapping a field of the
' Configuration_SelectSummaryModel held in the base class's ItemModelBase. Every field is a group
' of properties: the value itself, a _Label, a _Visible and, for all but CalculationOrder, a
' _ToolTip. Value setters push the change into the model, then flag the model, this item and, when
' attached, the parent collection as modified, and report the old value through PropertyModified.
' Labels and tooltips prefer user-defined text and fall back to XperiosLanguage. Visibility
' prefers a user-code decision and otherwise falls back to ViewMode. Design mode returns fixed
' sample values so a designer can render the view without a model.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class Configuration_SelectSummaryViewModel
    Inherits ListItemBaseViewModel

#Region " Properties "

    ''' <summary>
    ''' Returns the inherited ParentListCollection as the configuration collection type. The setters
    ''' in this class read it only while Attached is True, so a detached item never goes through it.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Configuration_SelectSummaryViewModelCollection
        Get
            ' The base property is returned as it is, with no cast written here.
            Return Me.ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Gives typed access to the base class's ItemModelBase. The getter uses DirectCast, so a
    ''' Nothing base gives Nothing, while a base model of any other type throws InvalidCastException
    ''' instead of yielding Nothing.
    ''' </summary>
    Public Property ItemModel As Configuration_SelectSummaryModel
        Get
            Return (DirectCast(Me.ItemModelBase, Configuration_SelectSummaryModel))
        End Get
        Set(value As Configuration_SelectSummaryModel)
            ' Assigning here replaces the shared base-class slot, so every value property below
            ' immediately reads from and writes to the new model.
            Me.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' VSEditor binds this property to the AllowCreditReallocation column of tblConfiguration.
    ''' Reads give False both in design mode and when no model is loaded, so a binding always
    ''' receives a definite Boolean.
    ''' </summary>
    <VSEditor("tblConfiguration", "AllowCreditReallocation")>
    Public Property AllowCreditReallocation As Boolean
        Get
            ' The design-mode check comes before the model check. A designer therefore always sees
            ' the sample value, even if a model happens to be present.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AllowCreditReallocation
            Else
                ' A missing model reads as False rather than raising an error. A checkbox bound
                ' before the model is assigned shows unticked.
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' Without a model the write is dropped silently: nothing is notified, nothing is
            ' flagged modified and PropertyModified is not called.
            If Me.ItemModel IsNot Nothing Then
                Dim PreviousValue As Boolean
                ' The old value is captured before ChangePropertyValue runs so that
                ' PropertyModified receives the value from before this write. For example,
                ' unticking a ticked box reports True as the previous value.
                PreviousValue = Me.ItemModel.AllowCreditReallocation
                ' PropertyChanged for this property is raised only when ChangePropertyValue
                ' returns True. The modified flags that follow are set in either case, so writing
                ' the value a field already holds still marks the record as modified.
                If Me.ChangePropertyValue(Me.ItemModel.AllowCreditReallocation, value, "AllowCreditReallocation") Then
                    Me.RaisePropertyChanged("AllowCreditReallocation")
                End If
                ' Modified state is recorded at three levels: on the model, on the parent
                ' collection and on this view model.
                Me.ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this item is Attached. This keeps a
                ' detached item from reaching ParentCollection at all.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' Runs last, after all flags are set. Any logic behind PropertyModified therefore
                ' sees this item already marked Modified, and it receives the captured previous
                ' value together with True.
                Me.PropertyModified(Of Boolean)("AllowCreditReallocation", PreviousValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label is resolved in two steps. When UserGetLabelDsc returns True, whatever it left in
    ''' value is returned. When it returns False, the text comes from XperiosLanguage under the key
    ''' AllowCreditReallocation, with the English text passed as the default.
    ''' </summary>
    Public ReadOnly Property AllowCreditReallocation_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("AllowCreditReallocation", value) = False Then
                value = XperiosLanguage.GetLanguageString("AllowCreditReallocation", "Allow Credit Reallocation")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided first by UserCodeCheckVisibility. Hide gives False and Show gives
    ''' True. Notspecified defers to the ViewMode switch, and any other enum value gives False.
    ''' </summary>
    Public ReadOnly Property AllowCreditReallocation_Visible As Boolean

        Get
            Dim value As Boolean
            Dim CheckVisibleValue As TortenixCoreEnums.CheckVisibilityEnum
            CheckVisibleValue = UserCodeCheckVisibility("AllowCreditReallocation")
            Select Case CheckVisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This switch has only Case Else, so with Notspecified the field is shown in
                    ' every view mode. BusinessName and CalculationOrder are the only groups here
                    ' that add a ViewMode 0 case.
                    Select Case Me.ViewMode
                        Case Else
                            value = True
                    End Select
                ' Reached only for enum values other than the three handled above. Hiding is the
                ' default outcome.
                Case Else
                    value = False
            End Select
            Return value
        End Get
    End Property

    ''' <summary>
    ''' The tooltip prefers UserDefinedToolTip. An empty result falls back to the language key
    ''' AllowCreditReallocation_ToolTip, which carries its own "Enter ..." English default. By VB
    ''' string comparison, a Nothing result also equals "" and takes the fallback.
    ''' </summary>
    Public ReadOnly Property AllowCreditReallocation_ToolTip As String
        Get
            Dim value As String = ""
            value = Me.UserDefinedToolTip("AllowCreditReallocation")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("AllowCreditReallocation_ToolTip", "Enter Allow Credit Reallocation")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Bound to the AllowNotCurrentlyAtSchool column of tblConfiguration. Reads give False in
    ''' design mode or when no model is loaded.
    ''' </summary>
    <VSEditor("tblConfiguration", "AllowNotCurrentlyAtSchool")>
    Public Property AllowNotCurrentlyAtSchool As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AllowNotCurrentlyAtSchool
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' Same write sequence as the other Boolean setters: capture the old value, notify only
            ' on a reported change, flag modified unconditionally, then call PropertyModified.
            If Me.ItemModel IsNot Nothing Then
                Dim PreviousValue As Boolean
                PreviousValue = Me.ItemModel.AllowNotCurrentlyAtSchool
                If Me.ChangePropertyValue(Me.ItemModel.AllowNotCurrentlyAtSchool, value, "AllowNotCurrentlyAtSchool") Then
                    Me.RaisePropertyChanged("AllowNotCurrentlyAtSchool")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The Boolean type argument matches the field type. PropertyModified receives the
                ' pre-write value captured at the start of the setter, not the new one.
                Me.PropertyModified(Of Boolean)("AllowNotCurrentlyAtSchool", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AllowNotCurrentlyAtSchool_Label As String
        Get
            Dim value As String = ""
            ' A user-defined description overrides the default label "Allow Not Currently At
            ' School".
            If UserGetLabelDsc("AllowNotCurrentlyAtSchool", value) = False Then
                value = XperiosLanguage.GetLanguageString("AllowNotCurrentlyAtSchool", "Allow Not Currently At School")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property AllowNotCurrentlyAtSchool_Visible As Boolean

        Get
            Dim value As Boolean
            Dim CheckVisibleValue As TortenixCoreEnums.CheckVisibilityEnum
            ' The property-name string passed here must match the one used by the value property,
            ' or a user-code rule written for this field will not apply.
            CheckVisibleValue = UserCodeCheckVisibility("AllowNotCurrentlyAtSchool")
            Select Case CheckVisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No per-mode rule exists for this field, so an unspecified decision shows it
                    ' in all view modes.
                    Select Case Me.ViewMode
                        Case Else
                            value = True
                    End Select
                Case Else
                    value = False
            End Select
            Return value
        End Get
    End Property

    Public ReadOnly Property AllowNotCurrentlyAtSchool_ToolTip As String
        Get
            Dim value As String = ""
            value = Me.UserDefinedToolTip("AllowNotCurrentlyAtSchool")
            ' Only an empty user tooltip triggers the language lookup. Any non-empty user text,
            ' even a single space, is returned as it is.
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("AllowNotCurrentlyAtSchool_ToolTip", "Enter Allow Not Currently At School")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Bound to the AllowTransactionDeletion column of tblConfiguration. Like the fields above, it
    ''' is False in design mode and False without a model.
    ''' </summary>
    <VSEditor("tblConfiguration", "AllowTransactionDeletion")>
    Public Property AllowTransactionDeletion As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AllowTransactionDeletion
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' A write made before a model is assigned is lost, not queued. It is not reapplied
            ' once ItemModel is set later.
            If Me.ItemModel IsNot Nothing Then
                Dim PreviousValue As Boolean
                PreviousValue = Me.ItemModel.AllowTransactionDeletion
                If Me.ChangePropertyValue(Me.ItemModel.AllowTransactionDeletion, value, "AllowTransactionDeletion") Then
                    Me.RaisePropertyChanged("AllowTransactionDeletion")
                End If
                ' The model is marked modified even if ChangePropertyValue reported no change.
                Me.ItemModel.MarkAsModified()
                ' The parent collection's Modified flag is set but never cleared here. Any
                ' clearing has to happen outside this class.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("AllowTransactionDeletion", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AllowTransactionDeletion_Label As String
        Get
            Dim value As String = ""
            ' The label falls back to the key AllowTransactionDeletion with the default "Allow
            ' Transaction Deletion".
            If UserGetLabelDsc("AllowTransactionDeletion", value) = False Then
                value = XperiosLanguage.GetLanguageString("AllowTransactionDeletion", "Allow Transaction Deletion")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property AllowTransactionDeletion_Visible As Boolean

        Get
            Dim value As Boolean
            Dim CheckVisibleValue As TortenixCoreEnums.CheckVisibilityEnum
            CheckVisibleValue = UserCodeCheckVisibility("AllowTransactionDeletion")
            ' Hide or Show from user code wins regardless of ViewMode. ViewMode is read only in
            ' the Notspecified branch.
            Select Case CheckVisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            value = True
                    End Select
                Case Else
                    value = False
            End Select
            Return value
        End Get
    End Property

    Public ReadOnly Property AllowTransactionDeletion_ToolTip As String
        Get
            Dim value As String = ""
            ' The tooltip key is the property name. The language fallback key adds the _ToolTip
            ' suffix, giving AllowTransactionDeletion_ToolTip.
            value = Me.UserDefinedToolTip("AllowTransactionDeletion")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("AllowTransactionDeletion_ToolTip", "Enter Allow Transaction Deletion")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Bound to the ApplySiblingDiscountAcrossAll column of tblConfiguration. Read and write follow
    ''' the same Boolean pattern as the fields above.
    ''' </summary>
    <VSEditor("tblConfiguration", "ApplySiblingDiscountAcrossAll")>
    Public Property ApplySiblingDiscountAcrossAll As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ApplySiblingDiscountAcrossAll
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' Writes are guarded by the model check alone. Unlike BusinessName, a Boolean value
            ' cannot be Nothing, so no value check is needed.
            If Me.ItemModel IsNot Nothing Then
                Dim PreviousValue As Boolean
                PreviousValue = Me.ItemModel.ApplySiblingDiscountAcrossAll
                If Me.ChangePropertyValue(Me.ItemModel.ApplySiblingDiscountAcrossAll, value, "ApplySiblingDiscountAcrossAll") Then
                    Me.RaisePropertyChanged("ApplySiblingDiscountAcrossAll")
                End If
                Me.ItemModel.MarkAsModified()
                ' The collection-level flag is set before the item-level flag. Observers of the
                ' collection can therefore see it become Modified slightly before this item does.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("ApplySiblingDiscountAcrossAll", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ApplySiblingDiscountAcrossAll_Label As String
        Get
            Dim value As String = ""
            ' The label key and the property name are the same string,
            ' ApplySiblingDiscountAcrossAll.
            If UserGetLabelDsc("ApplySiblingDiscountAcrossAll", value) = False Then
                value = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossAll", "Apply Sibling Discount Across All")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ApplySiblingDiscountAcrossAll_Visible As Boolean

        Get
            Dim value As Boolean
            Dim CheckVisibleValue As TortenixCoreEnums.CheckVisibilityEnum
            CheckVisibleValue = UserCodeCheckVisibility("ApplySiblingDiscountAcrossAll")
            Select Case CheckVisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With Notspecified, every ViewMode value lands in Case Else, so the result is
                    ' True.
                    Select Case Me.ViewMode
                        Case Else
                            value = True
                    End Select
                Case Else
                    value = False
            End Select
            Return value
        End Get
    End Property

    Public ReadOnly Property ApplySiblingDiscountAcrossAll_ToolTip As String
        Get
            Dim value As String = ""
            value = Me.UserDefinedToolTip("ApplySiblingDiscountAcrossAll")
            ' The fallback key is ApplySiblingDiscountAcrossAll_ToolTip, with the default "Enter
            ' Apply Sibling Discount Across All".
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossAll_ToolTip", "Enter Apply Sibling Discount Across All")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Bound to the ApplySiblingDiscountAcrossGroupsAndTuition column of tblConfiguration. Reads
    ''' give False in design mode and False without a model.
    ''' </summary>
    <VSEditor("tblConfiguration", "ApplySiblingDiscountAcrossGroupsAndTuition")>
    Public Property ApplySiblingDiscountAcrossGroupsAndTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ApplySiblingDiscountAcrossGroupsAndTuition
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' A write with no model returns at once, with no notification and no modified flags.
            If Me.ItemModel IsNot Nothing Then
                Dim PreviousValue As Boolean
                PreviousValue = Me.ItemModel.ApplySiblingDiscountAcrossGroupsAndTuition
                ' The same property-name string is passed to ChangePropertyValue,
                ' RaisePropertyChanged and PropertyModified. Renaming the property means changing
                ' all three together.
                If Me.ChangePropertyValue(Me.ItemModel.ApplySiblingDiscountAcrossGroupsAndTuition, value, "ApplySiblingDiscountAcrossGroupsAndTuition") Then
                    Me.RaisePropertyChanged("ApplySiblingDiscountAcrossGroupsAndTuition")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("ApplySiblingDiscountAcrossGroupsAndTuition", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ApplySiblingDiscountAcrossGroupsAndTuition_Label As String
        Get
            Dim value As String = ""
            ' A user-defined label overrides the language text for this long field name.
            If UserGetLabelDsc("ApplySiblingDiscountAcrossGroupsAndTuition", value) = False Then
                value = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossGroupsAndTuition", "Apply Sibling Discount Across Groups And Tuition")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ApplySiblingDiscountAcrossGroupsAndTuition_Visible As Boolean

        Get
            Dim value As Boolean
            Dim CheckVisibleValue As TortenixCoreEnums.CheckVisibilityEnum
            ' User code is asked with the property name. Its answer fully decides the result
            ' unless it is Notspecified.
            CheckVisibleValue = UserCodeCheckVisibility("ApplySiblingDiscountAcrossGroupsAndTuition")
            Select Case CheckVisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            value = True
                    End Select
                Case Else
                    value = False
            End Select
            Return value
        End Get
    End Property

    Public ReadOnly Property ApplySiblingDiscountAcrossGroupsAndTuition_ToolTip As String
        Get
            Dim value As String = ""
            ' The user tooltip is tried first, then the key
            ' ApplySiblingDiscountAcrossGroupsAndTuition_ToolTip.
            value = Me.UserDefinedToolTip("ApplySiblingDiscountAcrossGroupsAndTuition")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossGroupsAndTuition_ToolTip", "Enter Apply Sibling Discount Across Groups And Tuition")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Bound to the ApplySiblingDiscountAcrossTuition column of tblConfiguration. Reads give False
    ''' in design mode or without a model.
    ''' </summary>
    <VSEditor("tblConfiguration", "ApplySiblingDiscountAcrossTuition")>
    Public Property ApplySiblingDiscountAcrossTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ApplySiblingDiscountAcrossTuition
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' Same guarded write as the other flags. The previous value is read from the model
            ' before the change is attempted.
            If Me.ItemModel IsNot Nothing Then
                Dim PreviousValue As Boolean
                PreviousValue = Me.ItemModel.ApplySiblingDiscountAcrossTuition
                If Me.ChangePropertyValue(Me.ItemModel.ApplySiblingDiscountAcrossTuition, value, "ApplySiblingDiscountAcrossTuition") Then
                    Me.RaisePropertyChanged("ApplySiblingDiscountAcrossTuition")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' PropertyModified receives the old tuition flag and True after all modified flags
                ' are set.
                Me.PropertyModified(Of Boolean)("ApplySiblingDiscountAcrossTuition", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ApplySiblingDiscountAcrossTuition_Label As String
        Get
            Dim value As String = ""
            ' The label falls back to "Apply Sibling Discount Across Tuition" when UserGetLabelDsc
            ' returns False.
            If UserGetLabelDsc("ApplySiblingDiscountAcrossTuition", value) = False Then
                value = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossTuition", "Apply Sibling Discount Across Tuition")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ApplySiblingDiscountAcrossTuition_Visible As Boolean

        Get
            Dim value As Boolean
            Dim CheckVisibleValue As TortenixCoreEnums.CheckVisibilityEnum
            CheckVisibleValue = UserCodeCheckVisibility("ApplySiblingDiscountAcrossTuition")
            Select Case CheckVisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No ViewMode rule exists for this field, so it is shown unless user code
                    ' hides it.
                    Select Case Me.ViewMode
                        Case Else
                            value = True
                    End Select
                Case Else
                    value = False
            End Select
            Return value
        End Get
    End Property

    Public ReadOnly Property ApplySiblingDiscountAcrossTuition_ToolTip As String
        Get
            Dim value As String = ""
            ' Only an empty user tooltip leads to the language lookup.
            value = Me.UserDefinedToolTip("ApplySiblingDiscountAcrossTuition")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossTuition_ToolTip", "Enter Apply Sibling Discount Across Tuition")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Bound to the ApplySiblingDiscountToFirstSibling column of tblConfiguration, with the same
    ''' default of False when there is no model or in design mode.
    ''' </summary>
    <VSEditor("tblConfiguration", "ApplySiblingDiscountToFirstSibling")>
    Public Property ApplySiblingDiscountToFirstSibling As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ApplySiblingDiscountToFirstSibling
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' The usual sequence applies: snapshot, conditional notify, unconditional modified
            ' flags, then report.
            If Me.ItemModel IsNot Nothing Then
                Dim PreviousValue As Boolean
                PreviousValue = Me.ItemModel.ApplySiblingDiscountToFirstSibling
                If Me.ChangePropertyValue(Me.ItemModel.ApplySiblingDiscountToFirstSibling, value, "ApplySiblingDiscountToFirstSibling") Then
                    Me.RaisePropertyChanged("ApplySiblingDiscountToFirstSibling")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("ApplySiblingDiscountToFirstSibling", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ApplySiblingDiscountToFirstSibling_Label As String
        Get
            Dim value As String = ""
            ' The user label lookup receives value by name and may replace the empty default that
            ' was set just before the call.
            If UserGetLabelDsc("ApplySiblingDiscountToFirstSibling", value) = False Then
                value = XperiosLanguage.GetLanguageString("ApplySiblingDiscountToFirstSibling", "Apply Sibling Discount To First Sibling")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property ApplySiblingDiscountToFirstSibling_Visible As Boolean

        Get
            Dim value As Boolean
            Dim CheckVisibleValue As TortenixCoreEnums.CheckVisibilityEnum
            CheckVisibleValue = UserCodeCheckVisibility("ApplySiblingDiscountToFirstSibling")
            ' For example, Hide returns False in any view mode, while Notspecified with any
            ' ViewMode returns True.
            Select Case CheckVisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            value = True
                    End Select
                Case Else
                    value = False
            End Select
            Return value
        End Get
    End Property

    Public ReadOnly Property ApplySiblingDiscountToFirstSibling_ToolTip As String
        Get
            Dim value As String = ""
            ' A non-empty user tooltip is returned without consulting XperiosLanguage.
            value = Me.UserDefinedToolTip("ApplySiblingDiscountToFirstSibling")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("ApplySiblingDiscountToFirstSibling_ToolTip", "Enter Apply Sibling Discount To First Sibling")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Bound to the AutoGenerateRefunds column of tblConfiguration. Reads give False in design mode
    ''' and without a model.
    ''' </summary>
    <VSEditor("tblConfiguration", "AutoGenerateRefunds")>
    Public Property AutoGenerateRefunds As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AutoGenerateRefunds
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' A write with no model is a no-op. A write with a model always marks the record
            ' modified, even when the value is unchanged.
            If Me.ItemModel IsNot Nothing Then
                Dim PreviousValue As Boolean
                PreviousValue = Me.ItemModel.AutoGenerateRefunds
                If Me.ChangePropertyValue(Me.ItemModel.AutoGenerateRefunds, value, "AutoGenerateRefunds") Then
                    Me.RaisePropertyChanged("AutoGenerateRefunds")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The previous refund flag captured before the change is what PropertyModified
                ' reports.
                Me.PropertyModified(Of Boolean)("AutoGenerateRefunds", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AutoGenerateRefunds_Label As String
        Get
            Dim value As String = ""
            ' The label falls back to the key AutoGenerateRefunds with the default "Auto Generate
            ' Refunds".
            If UserGetLabelDsc("AutoGenerateRefunds", value) = False Then
                value = XperiosLanguage.GetLanguageString("AutoGenerateRefunds", "Auto Generate Refunds")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property AutoGenerateRefunds_Visible As Boolean

        Get
            Dim value As Boolean
            Dim CheckVisibleValue As TortenixCoreEnums.CheckVisibilityEnum
            CheckVisibleValue = UserCodeCheckVisibility("AutoGenerateRefunds")
            Select Case CheckVisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No ViewMode case exists, so this field is always visible once user code
                    ' returns Notspecified.
                    Select Case Me.ViewMode
                        Case Else
                            value = True
                    End Select
                Case Else
                    value = False
            End Select
            Return value
        End Get
    End Property

    Public ReadOnly Property AutoGenerateRefunds_ToolTip As String
        Get
            Dim value As String = ""
            ' The tooltip is resolved the same way as the label, but an empty string, not a False
            ' return, triggers the fallback.
            value = Me.UserDefinedToolTip("AutoGenerateRefunds")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("AutoGenerateRefunds_ToolTip", "Enter Auto Generate Refunds")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Bound to the BillSchoolsByFinancialYear column of tblConfiguration. Reads give False in
    ''' design mode and when no model is assigned.
    ''' </summary>
    <VSEditor("tblConfiguration", "BillSchoolsByFinancialYear")>
    Public Property BillSchoolsByFinancialYear As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.BillSchoolsByFinancialYear
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' Same guarded write: the old value is captured, the change is attempted, and the
            ' modified flags and report follow.
            If Me.ItemModel IsNot Nothing Then
                Dim PreviousValue As Boolean
                PreviousValue = Me.ItemModel.BillSchoolsByFinancialYear
                If Me.ChangePropertyValue(Me.ItemModel.BillSchoolsByFinancialYear, value, "BillSchoolsByFinancialYear") Then
                    Me.RaisePropertyChanged("BillSchoolsByFinancialYear")
                End If
                Me.ItemModel.MarkAsModified()
                ' Flagging the parent depends on Attached at the moment of the write. Attaching
                ' the item later does not retroactively flag the collection.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("BillSchoolsByFinancialYear", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property BillSchoolsByFinancialYear_Label As String
        Get
            Dim value As String = ""
            ' The label falls back to "Bill Schools By Financial Year".
            If UserGetLabelDsc("BillSchoolsByFinancialYear", value) = False Then
                value = XperiosLanguage.GetLanguageString("BillSchoolsByFinancialYear", "Bill Schools By Financial Year")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property BillSchoolsByFinancialYear_Visible As Boolean

        Get
            Dim value As Boolean
            Dim CheckVisibleValue As TortenixCoreEnums.CheckVisibilityEnum
            CheckVisibleValue = UserCodeCheckVisibility("BillSchoolsByFinancialYear")
            Select Case CheckVisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No ViewMode rule exists for this field, so Notspecified always shows it.
                    Select Case Me.ViewMode
                        Case Else
                            value = True
                    End Select
                Case Else
                    value = False
            End Select
            Return value
        End Get
    End Property

    Public ReadOnly Property BillSchoolsByFinancialYear_ToolTip As String
        Get
            Dim value As String = ""
            ' The fallback key is BillSchoolsByFinancialYear_ToolTip.
            value = Me.UserDefinedToolTip("BillSchoolsByFinancialYear")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("BillSchoolsByFinancialYear_ToolTip", "Enter Bill Schools By Financial Year")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Bound to the BusinessName column of tblConfiguration, with MaxLength 128 carried as VSEditor
    ''' metadata. Design mode returns the literal sample text so the field has visible content.
    ''' Without a model it returns Nothing, which the visibility check treats as empty.
    ''' </summary>
    <VSEditor("tblConfiguration", "BusinessName", MaxLength:=128)>
    Public Property BusinessName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(BusinessName Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.BusinessName
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As String)
            ' Nothing is ignored entirely, with no notification, no modified flags and no report.
            ' An empty string is not Nothing and is stored. For example, assigning "" clears the
            ' name and marks the record modified, while assigning Nothing leaves everything as it
            ' was.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim PreviousValue As String
                    ' The captured value may itself be Nothing if the model never had a name.
                    ' PropertyModified then receives Nothing as the previous value.
                    PreviousValue = Me.ItemModel.BusinessName
                    If Me.ChangePropertyValue(Me.ItemModel.BusinessName, value, "BusinessName") Then
                        Me.RaisePropertyChanged("BusinessName")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    ' Uses the String overload of PropertyModified, matching the field type.
                    Me.PropertyModified(Of String)("BusinessName", PreviousValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property BusinessName_Label As String
        Get
            Dim value As String = ""
            ' The label falls back to "Business Name" when no user description exists.
            If UserGetLabelDsc("BusinessName", value) = False Then
                value = XperiosLanguage.GetLanguageString("BusinessName", "Business Name")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property BusinessName_Visible As Boolean

        Get
            Dim value As Boolean
            Dim CheckVisibleValue As TortenixCoreEnums.CheckVisibilityEnum
            CheckVisibleValue = UserCodeCheckVisibility("BusinessName")
            Select Case CheckVisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This is the first field whose visibility depends on content. ViewMode 0
                    ' hides an empty name, and every other mode shows it.
                    Select Case Me.ViewMode
                        Case 0
                            ' VB string equality treats Nothing as "", so a missing model or a
                            ' Nothing name hides the field just like an empty one. In design mode
                            ' the sample text is non-empty, so the field stays visible.
                            If Me.BusinessName = "" Then
                                value = False
                            Else
                                value = True
                            End If
                        Case Else
                            value = True
                    End Select
                Case Else
                    value = False
            End Select
            Return value
        End Get
    End Property

    Public ReadOnly Property BusinessName_ToolTip As String
        Get
            Dim value As String = ""
            ' The tooltip prefers user text, then the key BusinessName_ToolTip with the default
            ' "Enter Business Name".
            value = Me.UserDefinedToolTip("BusinessName")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("BusinessName_ToolTip", "Enter Business Name")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Bound to the CalculateTeacherTravel column of tblConfiguration. It is a Byte, not a Boolean,
    ''' so values range from 0 to 255. Design mode returns 1 and a missing model returns 0.
    ''' </summary>
    <VSEditor("tblConfiguration", "CalculateTeacherTravel")>
    Public Property CalculateTeacherTravel As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.CalculateTeacherTravel
            Else
                Return 0
            End If

        End Get
        Set(ByVal value As Byte)
            ' Same guarded write as the Boolean fields. Because the property is typed Byte, an
            ' out-of-range value fails at the caller's conversion, before this setter runs.
            If Me.ItemModel IsNot Nothing Then
                Dim PreviousValue As Byte
                PreviousValue = Me.ItemModel.CalculateTeacherTravel
                If Me.ChangePropertyValue(Me.ItemModel.CalculateTeacherTravel, value, "CalculateTeacherTravel") Then
                    Me.RaisePropertyChanged("CalculateTeacherTravel")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' Reports through the Byte overload so that the previous value keeps its numeric
                ' type.
                Me.PropertyModified(Of Byte)("CalculateTeacherTravel", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CalculateTeacherTravel_Label As String
        Get
            Dim value As String = ""
            ' The label falls back to "Calculate Teacher Travel".
            If UserGetLabelDsc("CalculateTeacherTravel", value) = False Then
                value = XperiosLanguage.GetLanguageString("CalculateTeacherTravel", "Calculate Teacher Travel")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property CalculateTeacherTravel_Visible As Boolean

        Get
            Dim value As Boolean
            Dim CheckVisibleValue As TortenixCoreEnums.CheckVisibilityEnum
            CheckVisibleValue = UserCodeCheckVisibility("CalculateTeacherTravel")
            Select Case CheckVisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike BusinessName and CalculationOrder, a 0 here does not hide the field
                    ' in any view mode.
                    Select Case Me.ViewMode
                        Case Else
                            value = True
                    End Select
                Case Else
                    value = False
            End Select
            Return value
        End Get
    End Property

    Public ReadOnly Property CalculateTeacherTravel_ToolTip As String
        Get
            Dim value As String = ""
            ' The fallback key is CalculateTeacherTravel_ToolTip, with the default "Enter
            ' Calculate Teacher Travel".
            value = Me.UserDefinedToolTip("CalculateTeacherTravel")
            If value = "" Then
                value = XperiosLanguage.GetLanguageString("CalculateTeacherTravel_ToolTip", "Enter Calculate Teacher Travel")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Bound to the CalculationOrder column of tblConfiguration, as an Integer. Design mode returns
    ''' 1 and a missing model returns 0. These two defaults decide its visibility under ViewMode 0.
    ''' </summary>
    <VSEditor("tblConfiguration", "CalculationOrder")>
    Public Property CalculationOrder As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.CalculationOrder
            Else
                Return 0
            End If

        End Get
        Set(ByVal value As Integer)
            ' Same write sequence as the other fields. With no model, the new order is discarded
            ' without any modified flag being set.
            If Me.ItemModel IsNot Nothing Then
                Dim PreviousValue As Integer
                PreviousValue = Me.ItemModel.CalculationOrder
                If Me.ChangePropertyValue(Me.ItemModel.CalculationOrder, value, "CalculationOrder") Then
                    Me.RaisePropertyChanged("CalculationOrder")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' Reports through the Integer overload with the order captured before the write.
                Me.PropertyModified(Of Integer)("CalculationOrder", PreviousValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CalculationOrder_Label As String
        Get
            Dim value As String = ""
            ' The label falls back to "Calculation Order" when UserGetLabelDsc returns False.
            If UserGetLabelDsc("CalculationOrder", value) = False Then
                value = XperiosLanguage.GetLanguageString("CalculationOrder", "Calculation Order")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property CalculationOrder_Visible As Boolean

        Get
            Dim value As Boolean
            Dim CheckVisibleValue As TortenixCoreEnums.CheckVisibilityEnum
            CheckVisibleValue = UserCodeCheckVisibility("CalculationOrder")
            Select Case CheckVisibleValue
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    value = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    value = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, ViewMode 0 hides a zero order and every other mode shows
                    ' it.
                    Select Case Me.ViewMode
                        Case 0
                            ' Worked cases: with no model the getter returns 0, so the field is
                            ' hidden in ViewMode 0. In design mode it returns 1, so the field is
                            ' shown. A stored order of 5 is shown in all modes.
                            If Me.CalculationOrder = 0 Then
                                value = False
                            Else
                                value = True
                            End If
                        Case Else
                            value = True
                    End Select
                Case Else
                    ' Any enum value other than Hide, Show or Notspecified hides the field, the
                    ' same as in the other groups.
                    value = False
            End Select
            Return value
        End Get
    End Property

#End Region

End Class
