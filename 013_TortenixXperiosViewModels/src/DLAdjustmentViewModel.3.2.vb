' Exposes a discount type string and a Single discount value from the item model as bindable
' properties, each with companion label, visibility, tooltip or formatted-text properties. Getters
' read ItemModel when it is set and otherwise ask LKDLAdjustmentViewModel by field name. Design
' mode returns fixed placeholders. Setters write only through ItemModel. They raise change
' notifications and then flag the item model, this view model and, when attached, the parent
' collection as modified. Label, format and visibility properties let user hooks decide first and
' then fall back to defaults.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class DLAdjustmentViewModel
































    ''' <summary>
    ''' MaxLength:=1 is editor metadata. The setter does not check length, and it ignores
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "MultiDiscountType", MaxLength:=1)>
    Public Property MultiDiscountType As String
        Get
            ' Design mode is checked before ItemModel, so the placeholder is returned even when a
            ' model exists.
            If Bootstrapper.IsDesignMode Then
                Return "(MultiDiscountType Value)"

            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.MultiDiscountType
            ElseIf Me.LKDLAdjustmentViewModel IsNot Nothing Then
                ' The lookup view model is used only when ItemModel is Nothing. The setter never
                ' writes to it, so in that state assignments have no effect.
                Return Me.LKDLAdjustmentViewModel.GetValue(Of String)("MultiDiscountType")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    ' The old value is captured before the write so that PropertyModified can
                    ' report what it replaced.
                    Dim _PREV = Me.ItemModel.MultiDiscountType
                    ' Notification depends on ChangePropertyValue returning True. The modified
                    ' flags below are set on every non-Nothing assignment, whatever it returns.
                    If Me.ChangePropertyValue(Me.ItemModel.MultiDiscountType, value, "MultiDiscountType") Then
                        Me.RaisePropertyChanged("MultiDiscountType")
                    End If
                    Me.ItemModel.MarkAsModified()
                    ' ParentCollection is only touched when Attached, so a detached view model can
                    ' be edited without a parent collection.
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified("MultiDiscountType", _PREV, True)
                End If
            End If
        End Set
    End Property

    ReadOnly Property MultiDiscountType_Label As String
        Get
            Dim _lbl = ""
            ' A user hook can supply the label in _lbl. When it returns False, the language table
            ' is asked for the field key, with the English text as default.
            If Not Me.UserGetLabelDsc("MultiDiscountType", _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return _lbl
        End Get
    End Property

    ReadOnly Property MultiDiscountType_Visible As Boolean
        Get
            ' User code decides first. Hide and Show are final, Unchecked falls through to the
            ' view-mode rules, and any other result hides the field.
            Select Case Me.UserCodeCheckVisibility("MultiDiscountType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unchecked
                    ' Outside Browse the field is shown regardless of its value.
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Nothing and "" both hide the type in Browse.
                            If Me.MultiDiscountType = "" Then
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

    ReadOnly Property MultiDiscountType_ToolTip As String
        Get
            ' The tooltip comes only from the user definition, with no language-table fallback as
            ' labels have.
            Dim _TooltipDsc = Me.UserDefinedToolTip("MultiDiscountType")
            If _TooltipDsc = "" Then
                _TooltipDsc = ""
            End If
            Return _TooltipDsc
        End Get
    End Property

    ReadOnly Property MultiDiscountValue_Formatted As String
        Get
            Dim _Value = ""
            ' A user formatting hook takes priority. Only when it returns False is the default
            ' format applied.
            If Not Me.UserGetFormattedValue("MultiDiscountValue", _Value) Then
                ' "{0}" uses general formatting with no currency symbol and the culture's
                ' decimal separator, e.g. 12.5 becomes "12.5" under en-US.
                _Value = String.Format("{0}", Me.MultiDiscountValue)
            End If
            Return _Value
        End Get
    End Property

    <VSEditor("tblDLAdjustment", "MultiDiscountValue")>
    Public Property MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is 1, not 0, so MultiDiscountValue_Visible shows the field in
                ' Browse at design time.
                Return 1

            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.MultiDiscountValue
            ElseIf Me.LKDLAdjustmentViewModel IsNot Nothing Then
                Return Me.LKDLAdjustmentViewModel.GetValue(Of Single)("MultiDiscountValue")
            End If

            ' No source yields 0 as a Single, which hides the value in Browse.
            Return Nothing
        End Get
        Set(ByVal value As Single)
            ' A Single cannot be Nothing, so there is no Nothing check here. Any value, including
            ' 0, is written when ItemModel exists.
            If Me.ItemModel IsNot Nothing Then
                Dim _PREV = Me.ItemModel.MultiDiscountValue
                ' On a change the formatted property is notified too, because
                ' MultiDiscountValue_Formatted is derived from this value and would otherwise show
                ' stale text.
                If Me.ChangePropertyValue(Of Single)(Me.ItemModel.MultiDiscountValue, value, "MultiDiscountValue") Then
                    Me.RaisePropertyChanged("MultiDiscountValue")
                    Me.RaisePropertyChanged("MultiDiscountValue_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("MultiDiscountValue", _PREV, True)
            End If
        End Set
    End Property

    ReadOnly Property MultiDiscountValue_Label As String
        Get
            Dim _lbl = ""
            If Not Me.UserGetLabelDsc("MultiDiscountValue", _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return _lbl
        End Get
    End Property

    ReadOnly Property MultiDiscountValue_Visible As Boolean
        Get
            ' The decision order matches MultiDiscountType_Visible. The Browse test hides a zero
            ' value instead of an empty string.
            Select Case Me.UserCodeCheckVisibility("MultiDiscountValue")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unchecked
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' This is an exact comparison on a Single. Only 0 hides the value;
                            ' any nonzero remainder stays visible.
                            If Me.MultiDiscountValue = 0 Then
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

    ReadOnly Property MultiDiscountValue_ToolTip As String
        Get
            ' As with the type tooltip, only the user-defined text is returned.
            Dim _TooltipDsc = Me.UserDefinedToolTip("MultiDiscountValue")
            If _TooltipDsc = "" Then
                _TooltipDsc = ""
            End If
            Return _TooltipDsc
        End Get
    End Property

End Class
