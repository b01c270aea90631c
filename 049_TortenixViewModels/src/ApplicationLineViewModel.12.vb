' Wraps one application line record for data-bound views. Each field of ItemModel gets a typed
' property with _Label, _Visible and _ToolTip companions, and some Decimal fields also get a
' _Formatted currency string. Reads go straight to ItemModel, or return fixed sample values in
' design mode. Writes go through ChangePropertyValue, raise change notifications, flag the model,
' the owning collection and this item as modified, and then call PropertyModified with the
' pre-edit value. Labels, visibility, tooltips, formatting and form size each ask a User hook
' first and fall back to a default. The constructor links the item to its collection, optionally
' lists it there, and only then runs ViewModelInitialisation.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class ApplicationLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Properties "

    ''' <summary>
    ''' The attribute records the table name tblApplicationLine and the column AccompanistCost for
    ''' the editor. The getter and setter below set the pattern that the other fields repeat, with
    ''' small differences noted where they occur.
    ''' </summary>
    <VSEditor("tblApplicationLine", "AccompanistCost")>
    Public Property AccompanistCost As Decimal
        Get
            ' Design mode returns the sample value 1 without touching ItemModel, so designers see
            ' a filled-in field.
            If Bootstrapper.isDesignMode Then Return 1
            ' With no ItemModel the getter yields CType(Nothing, Decimal), which is 0D, so
            ' bindings read 0 instead of failing.
            Return If(ItemModel IsNot Nothing, CType(ItemModel.AccompanistCost, Decimal), CType(Nothing, Decimal))
        End Get
        Set(value As Decimal)
            ' The old value is captured before ChangePropertyValue runs because PropertyModified
            ' needs the pre-edit value at the end. Unlike the getter, the setter reads ItemModel
            ' without a Nothing check, so an item model must be present before any assignment.
            Dim oldValue As Decimal = ItemModel.AccompanistCost
            ' ChangePropertyValue is handed the model's field, the new value and the property
            ' name. Its Boolean result decides only whether change notifications go out, not
            ' whether the modified flags below are set.
            Dim myChanged As Boolean = ChangePropertyValue(ItemModel.AccompanistCost, value, "AccompanistCost")
            If myChanged Then
                ' Raised by name, so the string must match the property name exactly or bindings
                ' will not refresh.
                RaisePropertyChanged("AccompanistCost")
                ' The formatted companion depends on the same value, so bindings to it are told to
                ' refresh too.
                RaisePropertyChanged("AccompanistCost_Formatted")
            End If
            ' These steps run whether or not myChanged is True, so re-assigning an equal value
            ' still marks the model, the collection and this item as modified.
            ItemModel.MarkAsModified()
            ' Only an attached item reports up to ParentCollection. A detached item, built with
            ' Attach False, marks only itself and its model.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' Called last, after every flag is set, so anything reacting to PropertyModified sees
            ' the model and the flags already updated. It receives the field name and the value
            ' from before the edit.
            PropertyModified("AccompanistCost", oldValue, True)
            '       [USER CODE PropertyModified After]
        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc is offered result first. Only when it returns False does
    ''' EnsembleViewModel.GetTextString run with the field key and the default caption "Accompanist
    ''' Cost".
    ''' </summary>
    Public ReadOnly Property AccompanistCost_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AccompanistCost", result) Then
                result = EnsembleViewModel.GetTextString("AccompanistCost", "Accompanist Cost")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The UserCodeCheckVisibility hook picks the rule for this field name. DontCare has no
    ''' statements of its own, so it falls out of the Select to the final Return False, the same
    ''' result as DontShow.
    ''' </summary>
    Public ReadOnly Property AccompanistCost_Visible As Boolean
        Get
            '     Return none for allways false, zero for empty or blank, a value for not empty or blank
            Select Case UserCodeCheckVisibility("AccompanistCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontCare
                Case TortenixCoreEnums.CheckVisibilityEnum.DontShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckDataValue
                    ' CheckDataValue hides an empty value only in DetailsView. For example, 0
                    ' gives False and 12.50 gives True, while in any other view mode the field
                    ' stays visible whatever its value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsView Then
                        '   Leave if contem value
                        If AccompanistCost = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached by DontCare and by any hook result not listed in the Select.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The hook's tooltip is used unless it compares equal to "". In VB that comparison also
    ''' matches Nothing, so a hook returning Nothing also gets the default "Enter AccompanistCost".
    ''' </summary>
    Public ReadOnly Property AccompanistCost_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("AccompanistCost")
            If result = "" Then
                result = "Enter AccompanistCost"
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Uses the same read, write and flagging sequence as AccompanistCost, for the
    ''' AccompanistVATValue column.
    ''' </summary>
    <VSEditor("tblApplicationLine", "AccompanistVATValue")>
    Public Property AccompanistVATValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Return If(ItemModel IsNot Nothing, CType(ItemModel.AccompanistVATValue, Decimal), CType(Nothing, Decimal))
        End Get
        Set(value As Decimal)
            Dim oldValue As Decimal = ItemModel.AccompanistVATValue
            ' The property name passed here is the same key used for the notification, label,
            ' visibility and tooltip lookups below, so all of them stay keyed to one string.
            Dim myChanged As Boolean = ChangePropertyValue(ItemModel.AccompanistVATValue, value, "AccompanistVATValue")
            If myChanged Then
                RaisePropertyChanged("AccompanistVATValue")
                ' AccompanistVATValue_Formatted reads this property, so it is refreshed alongside
                ' it.
                RaisePropertyChanged("AccompanistVATValue_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("AccompanistVATValue", oldValue, True)
            '       [USER CODE PropertyModified After]
        End Set
    End Property
    ''' <summary>
    ''' The default caption "Accompanist VATValue" is used only when the hook returns False;
    ''' otherwise the text lookup is skipped entirely.
    ''' </summary>
    Public ReadOnly Property AccompanistVATValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AccompanistVATValue", result) Then
                result = EnsembleViewModel.GetTextString("AccompanistVATValue", "Accompanist VATValue")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Follows the same decision table as AccompanistCost_Visible. A VAT value of 0 is hidden only
    ''' under CheckDataValue in DetailsView, and 0.01 stays visible.
    ''' </summary>
    Public ReadOnly Property AccompanistVATValue_Visible As Boolean
        Get
            '     Return none for allways false, zero for empty or blank, a value for not empty or blank
            Select Case UserCodeCheckVisibility("AccompanistVATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontCare
                Case TortenixCoreEnums.CheckVisibilityEnum.DontShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckDataValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsView Then
                        '   Leave if contem value
                        If AccompanistVATValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The default text is built from the field key, not from the label, so it stays "Enter
    ''' AccompanistVATValue" even when the label is overridden.
    ''' </summary>
    Public ReadOnly Property AccompanistVATValue_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("AccompanistVATValue")
            If result = "" Then
                result = "Enter AccompanistVATValue"
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' UserGetFormattedValue may supply the text. Otherwise the value is formatted with the "c"
    ''' currency specifier of the current culture, so 1234.5 becomes "$1,234.50" under en-US.
    ''' Because this reads the property, design mode shows the sample 1 as currency.
    ''' </summary>
    Public ReadOnly Property AccompanistVATValue_Formatted As String
        Get
            Dim myResult As String = ""
            If Not UserGetFormattedValue("AccompanistVATValue", myResult) Then
                myResult = String.Format("{0:c}", AccompanistVATValue)
            End If
            Return myResult
        End Get
    End Property

    ''' <summary>
    ''' This money field follows the same pattern and also refreshes LeadDelegateCost_Formatted when
    ''' the value changes.
    ''' </summary>
    <VSEditor("tblApplicationLine", "LeadDelegateCost")>
    Public Property LeadDelegateCost As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Return If(ItemModel IsNot Nothing, CType(ItemModel.LeadDelegateCost, Decimal), CType(Nothing, Decimal))
        End Get
        Set(value As Decimal)
            Dim oldValue As Decimal = ItemModel.LeadDelegateCost
            ' The setter has no range check, so negative costs pass straight to ItemModel.
            Dim myChanged As Boolean = ChangePropertyValue(ItemModel.LeadDelegateCost, value, "LeadDelegateCost")
            If myChanged Then
                RaisePropertyChanged("LeadDelegateCost")
                RaisePropertyChanged("LeadDelegateCost_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("LeadDelegateCost", oldValue, True)
            '       [USER CODE PropertyModified After]
        End Set
    End Property
    ''' <summary>
    ''' The hook wins when it returns True, even if it leaves result empty, because the fallback
    ''' runs only on False.
    ''' </summary>
    Public ReadOnly Property LeadDelegateCost_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("LeadDelegateCost", result) Then
                result = EnsembleViewModel.GetTextString("LeadDelegateCost", "Lead Delegate Cost")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' In DetailsView under CheckDataValue, a cost of 0 is hidden and a cost of 250 is shown. In a
    ''' non-details view both are shown.
    ''' </summary>
    Public ReadOnly Property LeadDelegateCost_Visible As Boolean
        Get
            '     Return none for allways false, zero for empty or blank, a value for not empty or blank
            Select Case UserCodeCheckVisibility("LeadDelegateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontCare
                Case TortenixCoreEnums.CheckVisibilityEnum.DontShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckDataValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsView Then
                        '   Leave if contem value
                        If LeadDelegateCost = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The tooltip lookup uses the field name as its key, the same string used for the label and
    ''' visibility hooks.
    ''' </summary>
    Public ReadOnly Property LeadDelegateCost_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("LeadDelegateCost")
            If result = "" Then
                result = "Enter LeadDelegateCost"
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Uses the same formatting as the VAT value, so a cost of 0 reads "$0.00" under en-US. An
    ''' empty string appears only if the hook returns True and leaves the text empty.
    ''' </summary>
    Public ReadOnly Property LeadDelegateCost_Formatted As String
        Get
            Dim myResult As String = ""
            If Not UserGetFormattedValue("LeadDelegateCost", myResult) Then
                myResult = String.Format("{0:c}", LeadDelegateCost)
            End If
            Return myResult
        End Get
    End Property


    ''' <summary>
    ''' This is an Integer count. It has no _Formatted companion, so the setter raises only its own
    ''' change.
    ''' </summary>
    <VSEditor("tblApplicationLine", "LeadDelegateQty")>
    Public Property LeadDelegateQty As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' CType(Nothing, Integer) is 0, so a missing ItemModel reads as a quantity of zero.
            Return If(ItemModel IsNot Nothing, CType(ItemModel.LeadDelegateQty, Integer), CType(Nothing, Integer))
        End Get
        Set(value As Integer)
            Dim oldValue As Integer = ItemModel.LeadDelegateQty
            ' ChangePropertyValue receives Integer values here; the same flagging steps follow as
            ' for the Decimal fields.
            Dim myChanged As Boolean = ChangePropertyValue(ItemModel.LeadDelegateQty, value, "LeadDelegateQty")
            If myChanged Then
                RaisePropertyChanged("LeadDelegateQty")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("LeadDelegateQty", oldValue, True)
            '       [USER CODE PropertyModified After]
        End Set
    End Property
    ''' <summary>
    ''' Uses the same label lookup order, keyed by "LeadDelegateQty" with the default caption "Lead
    ''' Delegate Qty".
    ''' </summary>
    Public ReadOnly Property LeadDelegateQty_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("LeadDelegateQty", result) Then
                result = EnsembleViewModel.GetTextString("LeadDelegateQty", "Lead Delegate Qty")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' For quantities, CheckDataValue in DetailsView hides only an exact 0. Any other count is
    ''' shown, including negative ones such as -1.
    ''' </summary>
    Public ReadOnly Property LeadDelegateQty_Visible As Boolean
        Get
            '     Return none for allways false, zero for empty or blank, a value for not empty or blank
            Select Case UserCodeCheckVisibility("LeadDelegateQty")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontCare
                Case TortenixCoreEnums.CheckVisibilityEnum.DontShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckDataValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsView Then
                        '   Leave if contem value
                        If LeadDelegateQty = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The hook result replaces the default only when it is non-empty.
    ''' </summary>
    Public ReadOnly Property LeadDelegateQty_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("LeadDelegateQty")
            If result = "" Then
                result = "Enter LeadDelegateQty"
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This total delegate count uses the same Integer pattern as LeadDelegateQty.
    ''' </summary>
    <VSEditor("tblApplicationLine", "DelegateQty")>
    Public Property DelegateQty As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' Design mode returns 1 and a missing model returns 0, so a designer preview never
            ' shows the zero case.
            Return If(ItemModel IsNot Nothing, CType(ItemModel.DelegateQty, Integer), CType(Nothing, Integer))
        End Get
        Set(value As Integer)
            Dim oldValue As Integer = ItemModel.DelegateQty
            Dim myChanged As Boolean = ChangePropertyValue(ItemModel.DelegateQty, value, "DelegateQty")
            If myChanged Then
                RaisePropertyChanged("DelegateQty")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("DelegateQty", oldValue, True)
            '       [USER CODE PropertyModified After]
        End Set
    End Property
    ''' <summary>
    ''' Text lookup is keyed by "DelegateQty"; the hook can override it per field.
    ''' </summary>
    Public ReadOnly Property DelegateQty_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DelegateQty", result) Then
                result = EnsembleViewModel.GetTextString("DelegateQty", "Delegate Qty")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' DetailsView under CheckDataValue hides a DelegateQty of 0 and shows 3.
    ''' </summary>
    Public ReadOnly Property DelegateQty_Visible As Boolean
        Get
            '     Return none for allways false, zero for empty or blank, a value for not empty or blank
            Select Case UserCodeCheckVisibility("DelegateQty")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontCare
                Case TortenixCoreEnums.CheckVisibilityEnum.DontShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckDataValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsView Then
                        '   Leave if contem value
                        If DelegateQty = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Uses the default prompt "Enter DelegateQty" when the hook yields "" or Nothing.
    ''' </summary>
    Public ReadOnly Property DelegateQty_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DelegateQty")
            If result = "" Then
                result = "Enter DelegateQty"
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This is the first of four numbered delegate-type counts that share one shape, each with its
    ''' own column and hook keys.
    ''' </summary>
    <VSEditor("tblApplicationLine", "DelegateType1Qty")>
    Public Property DelegateType1Qty As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Return If(ItemModel IsNot Nothing, CType(ItemModel.DelegateType1Qty, Integer), CType(Nothing, Integer))
        End Get
        Set(value As Integer)
            Dim oldValue As Integer = ItemModel.DelegateType1Qty
            Dim myChanged As Boolean = ChangePropertyValue(ItemModel.DelegateType1Qty, value, "DelegateType1Qty")
            If myChanged Then
                RaisePropertyChanged("DelegateType1Qty")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("DelegateType1Qty", oldValue, True)
            '       [USER CODE PropertyModified After]
        End Set
    End Property
    ''' <summary>
    ''' The hook's label takes priority over the text lookup for this field, as for the other
    ''' fields.
    ''' </summary>
    Public ReadOnly Property DelegateType1Qty_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DelegateType1Qty", result) Then
                result = EnsembleViewModel.GetTextString("DelegateType1Qty", "Delegate Type 1Qty")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Same rule as DelegateQty_Visible: a zero count is hidden only in DetailsView.
    ''' </summary>
    Public ReadOnly Property DelegateType1Qty_Visible As Boolean
        Get
            '     Return none for allways false, zero for empty or blank, a value for not empty or blank
            Select Case UserCodeCheckVisibility("DelegateType1Qty")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontCare
                Case TortenixCoreEnums.CheckVisibilityEnum.DontShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckDataValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsView Then
                        '   Leave if contem value
                        If DelegateType1Qty = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The fallback prompt uses the raw field key "DelegateType1Qty".
    ''' </summary>
    Public ReadOnly Property DelegateType1Qty_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DelegateType1Qty")
            If result = "" Then
                result = "Enter DelegateType1Qty"
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This second delegate-type count uses its own ItemModel field and "DelegateType2Qty" key
    ''' throughout.
    ''' </summary>
    <VSEditor("tblApplicationLine", "DelegateType2Qty")>
    Public Property DelegateType2Qty As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Return If(ItemModel IsNot Nothing, CType(ItemModel.DelegateType2Qty, Integer), CType(Nothing, Integer))
        End Get
        Set(value As Integer)
            Dim oldValue As Integer = ItemModel.DelegateType2Qty
            Dim myChanged As Boolean = ChangePropertyValue(ItemModel.DelegateType2Qty, value, "DelegateType2Qty")
            If myChanged Then
                RaisePropertyChanged("DelegateType2Qty")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("DelegateType2Qty", oldValue, True)
            '       [USER CODE PropertyModified After]
        End Set
    End Property
    Public ReadOnly Property DelegateType2Qty_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DelegateType2Qty", result) Then
                result = EnsembleViewModel.GetTextString("DelegateType2Qty", "Delegate Type 2Qty")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' A DelegateType2Qty of 0 is visible outside DetailsView even under CheckDataValue.
    ''' </summary>
    Public ReadOnly Property DelegateType2Qty_Visible As Boolean
        Get
            '     Return none for allways false, zero for empty or blank, a value for not empty or blank
            Select Case UserCodeCheckVisibility("DelegateType2Qty")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontCare
                Case TortenixCoreEnums.CheckVisibilityEnum.DontShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckDataValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsView Then
                        '   Leave if contem value
                        If DelegateType2Qty = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DelegateType2Qty_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DelegateType2Qty")
            If result = "" Then
                result = "Enter DelegateType2Qty"
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This third delegate-type count follows the same read, write and flagging sequence.
    ''' </summary>
    <VSEditor("tblApplicationLine", "DelegateType3Qty")>
    Public Property DelegateType3Qty As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Return If(ItemModel IsNot Nothing, CType(ItemModel.DelegateType3Qty, Integer), CType(Nothing, Integer))
        End Get
        Set(value As Integer)
            Dim oldValue As Integer = ItemModel.DelegateType3Qty
            Dim myChanged As Boolean = ChangePropertyValue(ItemModel.DelegateType3Qty, value, "DelegateType3Qty")
            If myChanged Then
                RaisePropertyChanged("DelegateType3Qty")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("DelegateType3Qty", oldValue, True)
            '       [USER CODE PropertyModified After]
        End Set
    End Property
    Public ReadOnly Property DelegateType3Qty_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DelegateType3Qty", result) Then
                result = EnsembleViewModel.GetTextString("DelegateType3Qty", "Delegate Type 3Qty")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' A value of 0 is hidden in DetailsView, and 5 is shown.
    ''' </summary>
    Public ReadOnly Property DelegateType3Qty_Visible As Boolean
        Get
            '     Return none for allways false, zero for empty or blank, a value for not empty or blank
            Select Case UserCodeCheckVisibility("DelegateType3Qty")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontCare
                Case TortenixCoreEnums.CheckVisibilityEnum.DontShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckDataValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsView Then
                        '   Leave if contem value
                        If DelegateType3Qty = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DelegateType3Qty_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DelegateType3Qty")
            If result = "" Then
                result = "Enter DelegateType3Qty"
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This fourth delegate-type count follows the same read, write and flagging sequence.
    ''' </summary>
    <VSEditor("tblApplicationLine", "DelegateType4Qty")>
    Public Property DelegateType4Qty As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Return If(ItemModel IsNot Nothing, CType(ItemModel.DelegateType4Qty, Integer), CType(Nothing, Integer))
        End Get
        Set(value As Integer)
            Dim oldValue As Integer = ItemModel.DelegateType4Qty
            Dim myChanged As Boolean = ChangePropertyValue(ItemModel.DelegateType4Qty, value, "DelegateType4Qty")
            If myChanged Then
                RaisePropertyChanged("DelegateType4Qty")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("DelegateType4Qty", oldValue, True)
            '       [USER CODE PropertyModified After]
        End Set
    End Property
    Public ReadOnly Property DelegateType4Qty_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DelegateType4Qty", result) Then
                result = EnsembleViewModel.GetTextString("DelegateType4Qty", "Delegate Type 4Qty")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility rules are identical to the other delegate-type counts.
    ''' </summary>
    Public ReadOnly Property DelegateType4Qty_Visible As Boolean
        Get
            '     Return none for allways false, zero for empty or blank, a value for not empty or blank
            Select Case UserCodeCheckVisibility("DelegateType4Qty")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontCare
                Case TortenixCoreEnums.CheckVisibilityEnum.DontShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckDataValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsView Then
                        '   Leave if contem value
                        If DelegateType4Qty = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DelegateType4Qty_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DelegateType4Qty")
            If result = "" Then
                result = "Enter DelegateType4Qty"
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' For this Boolean flag, design mode shows False rather than a sample True, and a missing
    ''' ItemModel also reads False.
    ''' </summary>
    <VSEditor("tblApplicationLine", "HireRequired")>
    Public Property HireRequired As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return If(ItemModel IsNot Nothing, CType(ItemModel.HireRequired, Boolean), CType(Nothing, Boolean))
        End Get
        Set(value As Boolean)
            ' The old Boolean is captured so PropertyModified can report the transition, for
            ' example False to True.
            Dim oldValue As Boolean = ItemModel.HireRequired
            Dim myChanged As Boolean = ChangePropertyValue(ItemModel.HireRequired, value, "HireRequired")
            If myChanged Then
                RaisePropertyChanged("HireRequired")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("HireRequired", oldValue, True)
            '       [USER CODE PropertyModified After]
        End Set
    End Property
    ''' <summary>
    ''' The default caption "Hire Required" is used only when the hook returns False.
    ''' </summary>
    Public ReadOnly Property HireRequired_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("HireRequired", result) Then
                result = EnsembleViewModel.GetTextString("HireRequired", "Hire Required")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Under CheckDataValue both view-mode branches return True, so a False flag is never hidden
    ''' for its value. Only DontShow, DontCare or an unlisted hook result hide it.
    ''' </summary>
    Public ReadOnly Property HireRequired_Visible As Boolean
        Get
            '     Return none for allways false, zero for empty or blank, a value for not empty or blank
            Select Case UserCodeCheckVisibility("HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontCare
                Case TortenixCoreEnums.CheckVisibilityEnum.DontShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckDataValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsView Then
                        Return True
                    Else
                        '   Leave unless always hidden
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The default prompt "Enter HireRequired" applies when the hook gives nothing.
    ''' </summary>
    Public ReadOnly Property HireRequired_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("HireRequired")
            If result = "" Then
                result = "Enter HireRequired"
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' This text field carries MaxLength 500 in its attribute. Design mode shows the placeholder
    ''' text "(CurrentLevel Value)".
    ''' </summary>
    <VSEditor("tblApplicationLine", "CurrentLevel", MaxLength:=500)>
    Public Property CurrentLevel As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CurrentLevel Value)"
            ' A missing ItemModel yields Nothing here rather than an empty string.
            Return If(ItemModel IsNot Nothing, CType(ItemModel.CurrentLevel, String), CType(Nothing, String))
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: there is no notification, no modified flag
            ' and no PropertyModified call. Assigning "" does go through, so clearing the text
            ' needs an empty string.
            If value IsNot Nothing Then
                Dim oldValue As String = ItemModel.CurrentLevel
                Dim myChanged As Boolean = ChangePropertyValue(ItemModel.CurrentLevel, value, "CurrentLevel")
                If myChanged Then
                    RaisePropertyChanged("CurrentLevel")
                End If
                ' Inside the Nothing guard, the same unconditional flagging applies: re-assigning
                ' identical text still marks the row modified.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("CurrentLevel", oldValue, True)
                '       [USER CODE PropertyModified After]
            End If
        End Set
    End Property
    ''' <summary>
    ''' Uses the same lookup order with the default caption "Current Level".
    ''' </summary>
    Public ReadOnly Property CurrentLevel_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CurrentLevel", result) Then
                result = EnsembleViewModel.GetTextString("CurrentLevel", "Current Level")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property CurrentLevel_Visible As Boolean
        Get
            '     Return none for allways false, zero for empty or blank, a value for not empty or blank
            Select Case UserCodeCheckVisibility("CurrentLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.DontCare
                Case TortenixCoreEnums.CheckVisibilityEnum.DontShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckDataValue
                    ' CurrentLevel = "" is also True when the value is Nothing, so a level that
                    ' was never set is hidden in DetailsView just like an empty one.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailsView Then
                        '   Leave if contem value
                        If CurrentLevel = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The default prompt is "Enter CurrentLevel".
    ''' </summary>
    Public ReadOnly Property CurrentLevel_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("CurrentLevel")
            If result = "" Then
                result = "Enter CurrentLevel"
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Holds the child consent rows for this line. It is a plain auto-property, so replacing the
    ''' collection raises no change notification.
    ''' </summary>
    Public Property ApplicationLineContactConsentViewModelCollection As ApplicationLineContactConsentViewModelCollection

#Region " SubItem Selection "
    ''' <summary>
    ''' Tracks the consent row selected in the UI. ChangePropertyValue gets an empty name, and the
    ''' notification is raised here only when the stored reference actually changed.
    ''' </summary>
    Public Property CurrentApplicationLineContactConsentViewModel As ApplicationLineContactConsentViewModel
        Get
            Return m_CurrentApplicationLineContactConsentViewModel
        End Get
        Set(value As ApplicationLineContactConsentViewModel)
            If ChangePropertyValue(m_CurrentApplicationLineContactConsentViewModel, value, "") Then
                RaisePropertyChanged("CurrentApplicationLineContactConsentViewModel")
            End If
        End Set
    End Property

#End Region


    ''' <summary>
    ''' UserGetFormWidth is called twice when it returns a positive width. Zero or a negative value
    ''' falls back to 800, so 0 gives 800 and 1024 gives 1024.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            '       Get the required form width
            If UserGetFormWidth() > 0 Then
                '       Supplied by user code
                Return UserGetFormWidth()
            End If
            '       Default width
            Return 800
        End Get
    End Property
    ''' <summary>
    ''' Uses the same rule for height with a default of 300, so -5 gives 300 and 450 gives 450.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            '       Get the required form height
            If UserGetFormHeight() > 0 Then
                '       Supplied by user code
                Return UserGetFormHeight()
            End If
            '       Default height
            Return 300
        End Get
    End Property

    ''' <summary>
    ''' Passes through to the owning collection. A line without a ParentCollection returns Nothing
    ''' instead of throwing.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same null-safe pass-through for the container view model.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Attach decides whether the new item joins ParentCollection.vmList and whether its setters
    ''' later mark that collection modified.
    ''' </summary>
    Public Sub New(ParentCollection As ApplicationLineViewModelCollection, Attach As Boolean)
        MyBase.New()
        ' ParentCollection and Attached are assigned first so they are already in place for the
        ' list add and for ViewModelInitialisation. With Attach True, ParentCollection must not be
        ' Nothing, because vmList is reached through it.
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then
            ' Adding the item here, before ViewModelInitialisation, means it is already in the
            ' list while it initialises.
            Me.ParentCollection.vmList.Add(Me)
        End If
        ' Runs last, after the item is linked and, if attached, listed.
        ViewModelInitialisation()
    End Sub
#End Region

End Class
