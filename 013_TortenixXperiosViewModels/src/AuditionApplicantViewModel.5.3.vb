' Exposes the multi-discount, narrative, pupil, reason, remission and sibling-discount fields of
' an audition applicant to a bound UI. Each read/write value property here reads from ItemModel
' when one is present and otherwise asks LKAuditionApplicantViewModel for the value by property
' name, with fixed placeholders in design mode. Setters go through ChangePropertyValue, raise
' change notifications for the property and its formatted companion, flag the model, this view
' model and an attached parent collection as modified, and then report the old value through
' PropertyModified. The _Label, _Visible, _ToolTip and _Formatted companions let user-code hooks
' decide first, then fall back to language strings or default formats.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel

#Region "Properties"

    ''' <summary>
    ''' The getter tries sources in a fixed order: the design-mode placeholder, then the backing
    ''' ItemModel, then a by-name lookup on LKAuditionApplicantViewModel.
    ''' </summary>
    Public Overrides Property MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.MultiDiscount
            ElseIf Me.LKAuditionApplicantViewModel IsNot Nothing Then
                Return Me.LKAuditionApplicantViewModel.GetValue(Of Decimal)("MultiDiscount")
            End If
            ' With neither source present, Nothing converts to 0D for a Decimal, so the property
            ' reports zero and does not throw.
            Return Nothing
        End Get
        Set(value As Decimal)
            ' Without an ItemModel the write is silently dropped, so an instance backed only by
            ' the lookup view model is effectively read-only here.
            If Me.ItemModel Is Nothing Then Return
            Dim changed As Boolean
            Dim oldValue As Decimal = Me.ItemModel.MultiDiscount
            ' The change flag only controls the notifications below; the modified flags after the
            ' If are set even when ChangePropertyValue reports no change.
            changed = Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.MultiDiscount, value, "MultiDiscount")

            If (changed) Then
                RaisePropertyChanged("MultiDiscount")
                ' The formatted companion is notified too, so bound display text refreshes along
                ' with the raw value.
                RaisePropertyChanged("MultiDiscount_Formatted")
            End If
            ' This runs outside the changed check, so writing the same value still marks the
            ' record dirty.
            Me.ItemModel.MarkAsModified()

            'If a child view model propagates the Modified state to the parent collection
            If (Me.Attached) Then Me.ParentCollection.Modified = True

            Me.Modified = True
            ' The value captured before ChangePropertyValue is passed, because reading ItemModel
            ' here would already give the new value.
            Me.PropertyModified(Of Decimal)("MultiDiscount", oldValue, True)

        End Set
    End Property

    Public Overrides ReadOnly Property MultiDiscount_Label As String
        Get
            Dim UserCodeLabel As String = ""
            ' When the user-code hook returns False, the label comes from the language table keyed
            ' by the property name, with the English text as the default.
            If UserGetLabelDsc("MultiDiscount", UserCodeLabel) = False Then UserCodeLabel = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            Return UserCodeLabel
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscount_Visible As Boolean
        Get
            ' Invisible hides and Visible shows; VisibleIfValue hides only in Viewing mode when
            ' the value is empty, and any other result hides. Example: VisibleIfValue, Viewing and
            ' a discount of 0 give False, while the same value in editing mode gives True.
            Select Case MyBase.UserCodeCheckVisibility("MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        ' Comparing a Decimal with Nothing compares it with 0D, so a zero discount
                        ' counts as having no value.
                        If Me.MultiDiscount = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscount_ToolTip As String
        Get
            Dim UserTooltip As String = MyBase.UserDefinedToolTip("MultiDiscount")
            ' VB string equality treats Nothing as equal to "", so a Nothing from
            ' UserDefinedToolTip falls through here and is returned as "".
            If UserTooltip = "" Then UserTooltip = ""
            Return UserTooltip
        End Get
    End Property

    Public Overrides Property MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows a fixed text so a designer surface has something to render
                ' without a model.
                Return "(MultiDiscountType Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.MultiDiscountType
            ElseIf Me.LKAuditionApplicantViewModel IsNot Nothing Then
                Return Me.LKAuditionApplicantViewModel.GetValue(Of String)("MultiDiscountType")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Unlike the numeric setters, Nothing is rejected as well, so a binding cannot clear
            ' the type to Nothing, although an empty string is still stored.
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then Return
            Dim changed As Boolean
            Dim oldValue As String = Me.ItemModel.MultiDiscountType
            changed = Me.ChangePropertyValue(Of String)(Me.ItemModel.MultiDiscountType, value, "MultiDiscountType")

            If (changed) Then
                RaisePropertyChanged("MultiDiscountType")
            End If
            Me.ItemModel.MarkAsModified()

            'If a child view model propagates the Modified state to the parent collection
            If (Me.Attached) Then Me.ParentCollection.Modified = True

            Me.Modified = True
            Me.PropertyModified(Of String)("MultiDiscountType", oldValue, True)

        End Set
    End Property

    Public Overrides ReadOnly Property MultiDiscountType_Label As String
        Get
            Dim UserCodeLabel As String = ""
            If UserGetLabelDsc("MultiDiscountType", UserCodeLabel) = False Then UserCodeLabel = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            Return UserCodeLabel
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountType_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        ' Because VB treats Nothing and "" as equal here, both a missing and an
                        ' empty type hide the field in Viewing mode.
                        If Me.MultiDiscountType = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountType_ToolTip As String
        Get
            Dim UserTooltip As String = MyBase.UserDefinedToolTip("MultiDiscountType")
            If UserTooltip = "" Then UserTooltip = ""
            Return UserTooltip
        End Get
    End Property

    'UserCode: MultiDiscountValue
    Public ReadOnly Property MultiDiscountValue_Formatted As String
        Get
            Dim UserFormattedValue As String = ""
            ' The fallback "{0}" uses the current culture's default Single formatting, so 2.5
            ' shows as "2.5" or "2,5" depending on culture.
            If UserGetFormattedValue("MultiDiscountValue", UserFormattedValue) = False Then UserFormattedValue = String.Format("{0}", MultiDiscountValue)
            Return UserFormattedValue
        End Get
    End Property
    ''' <summary>
    ''' This value is a Single, while MultiDiscount is a Decimal. Otherwise it follows the same
    ''' source order and setter sequence.
    ''' </summary>
    Public Overrides Property MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.MultiDiscountValue
            ElseIf Me.LKAuditionApplicantViewModel IsNot Nothing Then
                Return Me.LKAuditionApplicantViewModel.GetValue(Of Single)("MultiDiscountValue")
            End If
            ' Nothing converts to 0 for a Single when no source is available.
            Return Nothing
        End Get
        Set(value As Single)
            If Me.ItemModel Is Nothing Then Return
            Dim changed As Boolean
            Dim oldValue As Single = Me.ItemModel.MultiDiscountValue
            ' The change flag decides only whether the two notifications fire; the dirty flags
            ' below are set regardless.
            changed = Me.ChangePropertyValue(Of Single)(Me.ItemModel.MultiDiscountValue, value, "MultiDiscountValue")

            If (changed) Then
                RaisePropertyChanged("MultiDiscountValue")
                RaisePropertyChanged("MultiDiscountValue_Formatted")
            End If
            Me.ItemModel.MarkAsModified()

            'If a child view model propagates the Modified state to the parent collection
            If (Me.Attached) Then Me.ParentCollection.Modified = True

            Me.Modified = True
            Me.PropertyModified(Of Single)("MultiDiscountValue", oldValue, True)

        End Set
    End Property

    Public Overrides ReadOnly Property MultiDiscountValue_Label As String
        Get
            Dim UserCodeLabel As String = ""
            If UserGetLabelDsc("MultiDiscountValue", UserCodeLabel) = False Then UserCodeLabel = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            Return UserCodeLabel
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountValue_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        ' A Single compared with Nothing is compared with 0, so a zero value is
                        ' hidden in Viewing mode under VisibleIfValue.
                        If Me.MultiDiscountValue = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountValue_ToolTip As String
        Get
            Dim UserTooltip As String = MyBase.UserDefinedToolTip("MultiDiscountValue")
            If UserTooltip = "" Then UserTooltip = ""
            Return UserTooltip
        End Get
    End Property



    Public Overrides ReadOnly Property Narrative_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        ' A Nothing or empty Narrative both count as no value.
                        If Me.Narrative = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property




    ''' <summary>
    ''' The checked state is derived from whether PupilID has a value. The setter can only clear it:
    ''' setting True leaves PupilID untouched, so the getter keeps reporting False until a pupil is
    ''' assigned.
    ''' </summary>
    Public Overrides Property PupilID_IsChecked As Boolean
        Get
            Return Me.PupilID IsNot Nothing
        End Get
        Set(value As Boolean)
            ' Captured before any clearing so PropertyModified receives the state the user changed
            ' from.
            Dim oldValue As Boolean = Me.PupilID IsNot Nothing
            If Not value Then Me.PupilID = Nothing

            ' These notifications fire on every set, even when nothing changed, so a bound
            ' checkbox re-reads the getter and reverts a True that could not take effect.
            RaisePropertyChanged("PupilID_IsChecked")
            ' Visibility is notified as well because VisibleIfValue depends on whether PupilID is
            ' set.
            RaisePropertyChanged("PupilID_Visible")
            Me.PropertyModified(Of Boolean)("PupilID_IsChecked", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        If Me.PupilID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property




    Public Overrides ReadOnly Property Reason_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        ' Nothing and "" compare equal here, so either one hides Reason in Viewing
                        ' mode.
                        If Me.Reason = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property




    Public Overrides Property Remission_IsChecked As Boolean
        Get
            Return Me.Remission IsNot Nothing
        End Get
        Set(value As Boolean)
            ' Unchecking clears Remission. Checking either selects a default from
            ' AvailableRemissionLK or, when that list is empty, shows a message and leaves
            ' Remission unchanged.
            Dim oldValue As Boolean = Me.Remission IsNot Nothing
            If Not value Then
                Me.Remission = Nothing
            Else
                If Me.AvailableRemissionLK.Count = 0 Then
                    ' The message title reuses the localized Remission_Label, so it follows any
                    ' user-code or language override of the label.
                    BaseViewModel.DisplayMessage($"Select {Me.Remission_Label}", "No 'Remissions' found. Please close this form and define at least one 'Remission' in order to select this option")
                Else
                    ' The first available entry is taken as the default, so with three entries
                    ' index 0 is selected; this property is notified explicitly because it is set
                    ' from here.
                    Me.Remission_RemissionLK = Me.AvailableRemissionLK(0)
                    RaisePropertyChanged("Remission_RemissionLK")
                End If
            End If

            ' These are raised on every path, including the empty-list message path, so the bound
            ' checkbox re-reads the getter and shows the actual state.
            RaisePropertyChanged("Remission_IsChecked")
            RaisePropertyChanged("Remission_Visible")
            Me.PropertyModified(Of Boolean)("Remission_IsChecked", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Remission_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        ' In Viewing mode the field shows only when a Remission is set.
                        If Me.Remission Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    'UserCode: RemissionAmt
    Public ReadOnly Property RemissionAmt_Formatted As String
        Get
            Dim UserFormattedValue As String = ""
            ' "{0:c}" applies the current culture's currency format, so 12.5 shows as the local
            ' currency text, for example "$12.50" under an en-US culture.
            If UserGetFormattedValue("RemissionAmt", UserFormattedValue) = False Then UserFormattedValue = String.Format("{0:c}", RemissionAmt)
            Return UserFormattedValue
        End Get
    End Property


    Public Overrides ReadOnly Property RemissionAmt_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        ' The comparison is with the type's default value, so for a numeric amount
                        ' zero is treated as missing and hidden in Viewing mode.
                        If Me.RemissionAmt = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    'UserCode: SiblingDiscount
    Public ReadOnly Property SiblingDiscount_Formatted As String
        Get
            Dim UserFormattedValue As String = ""
            ' The fallback uses the same culture-dependent currency format as
            ' RemissionAmt_Formatted, unless the user-code hook supplies its own text.
            If UserGetFormattedValue("SiblingDiscount", UserFormattedValue) = False Then UserFormattedValue = String.Format("{0:c}", SiblingDiscount)
            Return UserFormattedValue
        End Get
    End Property

#End Region

End Class
