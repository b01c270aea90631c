' Exposes one application line's money, VAT and discount columns to bound views. Each column is a
' value property backed by ItemModel, with Label, ToolTip and Visible companions, and a Formatted
' companion for currency columns. Getters read ItemModel, return fixed values in design mode, and
' return a default when ItemModel is Nothing. Every value setter captures the old value, passes
' the new one to ChangePropertyValue and raises change events. It then flags the model, this row
' and, while Attached, ParentCollection as modified, and finally calls PropertyModified. Companion
' properties ask the User* hooks first and fall back to built-in text, so a hook can change what
' is displayed without touching the stored values.
Partial Public Class ApplicationLineViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "Declarations"


#End Region

#Region "Model Fields"




#End Region

#Region "Cost Property (tblApplicationLine.Cost)"

    ''' <summary>
    ''' Decides whether the Cost editor shows by asking UserCodeCheckVisibility, which answers vNo,
    ''' vYes or vOnlyAdd. Under vOnlyAdd, Cost is hidden while editing an existing line whose Cost
    ''' is 0 and shown in every other view mode. Each column below repeats this three-way rule,
    ''' keyed on its own name and value.
    ''' </summary>
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vNo
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vYes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vOnlyAdd
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.vEdit Then
                        ' Example: with vOnlyAdd in edit mode, a line with Cost 0 is hidden and
                        ' one with Cost 12.50 is shown. In any other view mode both are shown.
                        If Cost = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            ' Reached only when the hook returns an enum value other than the three handled above,
            ' so any unrecognised answer hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The tooltip comes from UserDefinedToolTip first, and an empty result falls back to a fixed
    ''' English prompt built from the column name.
    ''' </summary>
    Public ReadOnly Property Cost_ToolTip As String
        Get
            Dim tmpToolTip As String
            tmpToolTip = UserDefinedToolTip("Cost")
            ' VB's string = operator treats Nothing as equal to "", so a hook that returns Nothing
            ' also gets the default prompt.
            If tmpToolTip = "" Then tmpToolTip = "Enter Cost"
            Return tmpToolTip
        End Get
    End Property

#End Region

#Region "GoodsValue Property (tblApplicationLine.GoodsValue)"

    ''' <summary>
    ''' Display text for GoodsValue. UserGetFormattedValue gets the first chance to fill formatted
    ''' and returns True if it did. Otherwise the amount uses the current culture's currency format;
    ''' for example, 1234.5 under en-GB becomes £1,234.50.
    ''' </summary>
    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim formatted As String = ""

            If Not UserGetFormattedValue("GoodsValue", formatted) Then
                formatted = String.Format("{0:c}", GoodsValue)
            End If

            Return formatted
        End Get

    End Property

    ''' <summary>
    ''' The VSEditor attribute names the table and column this property maps to, here
    ''' tblApplicationLine.GoodsValue.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblApplicationLine", "GoodsValue")>
    Public Property GoodsValue As Decimal
        Get
            ' In the designer there is no real model to read, so a fixed 1 is returned to give
            ' bindings something to display.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.GoodsValue
                Else
                    ' Nothing converts to the Decimal default, so a row without an ItemModel reads
                    ' as 0. Under vOnlyAdd in edit mode, that zero also hides the field.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Decimal)
            ' The old value is read before ChangePropertyValue runs so that PropertyModified
            ' receives the prior amount. The setter requires ItemModel to be set, because it is
            ' dereferenced here without the getter's Nothing check.
            Dim oldValue = ItemModel.GoodsValue

            ' Both GoodsValue and GoodsValue_Formatted are re-announced, and only when
            ' ChangePropertyValue returns True. Raising the formatted name keeps the bound display
            ' text in step with the number.
            If ChangePropertyValue(ItemModel.GoodsValue, value, "GoodsValue") Then
                RaisePropertyChanged("GoodsValue")
                RaisePropertyChanged("GoodsValue_Formatted")
            End If

            ' These three flags are set even when ChangePropertyValue reported no change, so
            ' assigning the same amount still marks the row as modified. ParentCollection is
            ' touched only while this item is Attached.
            ItemModel.MarkAsModified
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' PropertyModified runs last, after the model and all flags are updated. It receives
            ' the property name, the value captured before the change and True.
            PropertyModified("GoodsValue", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Label text comes from UserGetLabelDsc if it supplies one and returns True. Otherwise
    ''' EnsembleViewModel.GetTextString looks up the key, with the literal as its default.
    ''' </summary>
    Public ReadOnly Property GoodsValue_Label As String
        Get
            Dim lbl As String = ""

            If Not UserGetLabelDsc("GoodsValue", lbl) Then
                lbl = EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
            End If

            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Same rule as Cost_Visible, keyed on GoodsValue. Under vOnlyAdd in edit mode, a zero amount
    ''' hides it; any nonzero amount, including a negative one, shows it.
    ''' </summary>
    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GoodsValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vNo
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vYes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vOnlyAdd
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.vEdit Then
                        If GoodsValue = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip fallback as for Cost: an empty or Nothing hook result becomes "Enter GoodsValue".
    ''' </summary>
    Public ReadOnly Property GoodsValue_ToolTip As String
        Get
            Dim tmpToolTip As String
            tmpToolTip = UserDefinedToolTip("GoodsValue")
            If tmpToolTip = "" Then tmpToolTip = "Enter GoodsValue"
            Return tmpToolTip
        End Get
    End Property

#End Region

#Region "EnrolmentFee Property (tblApplicationLine.EnrolmentFee)"

    ''' <summary>
    ''' EnrolmentFee follows the GoodsValue pattern: hook-first currency formatting, a model-backed
    ''' getter, and a setter that always flags the row as modified.
    ''' </summary>
    Public ReadOnly Property EnrolmentFee_Formatted As String
        Get
            Dim formatted As String = ""

            If Not UserGetFormattedValue("EnrolmentFee", formatted) Then
                formatted = String.Format("{0:c}", EnrolmentFee)
            End If

            Return formatted
        End Get

    End Property

    <Tortenix.Core.VSEditor("tblApplicationLine", "EnrolmentFee")>
    Public Property EnrolmentFee As Decimal
        Get
            ' The design-time value is 1, so the designer's formatted fee shows one currency unit.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.EnrolmentFee
                Else
                    ' With no ItemModel this yields the Decimal default 0 rather than failing, and
                    ' EnrolmentFee_Visible then treats the fee as empty.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Decimal)
            ' Like every setter here, this reads ItemModel directly, so ItemModel must be set
            ' before EnrolmentFee is assigned.
            Dim oldValue = ItemModel.EnrolmentFee

            ' The fee and its formatted text are re-announced only on an actual change. The
            ' modified flags that follow are set either way.
            If ChangePropertyValue(ItemModel.EnrolmentFee, value, "EnrolmentFee") Then
                RaisePropertyChanged("EnrolmentFee")
                RaisePropertyChanged("EnrolmentFee_Formatted")
            End If

            ItemModel.MarkAsModified
            ' Setting ParentCollection.Modified lets the owning collection know that one of its
            ' rows changed, but only while this item is Attached.
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("EnrolmentFee", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property EnrolmentFee_Label As String
        Get
            Dim lbl As String = ""

            If Not UserGetLabelDsc("EnrolmentFee", lbl) Then
                ' The fallback label "Enrolment Fee" is used only when the user hook supplies no
                ' label.
                lbl = EnsembleViewModel.GetTextString("EnrolmentFee", "Enrolment Fee")
            End If

            Return lbl
        End Get
    End Property

    Public ReadOnly Property EnrolmentFee_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EnrolmentFee")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vNo
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vYes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vOnlyAdd
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.vEdit Then
                        ' Under vOnlyAdd, a fee of exactly 0 is hidden when editing, and any other
                        ' amount is shown.
                        If EnrolmentFee = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property EnrolmentFee_ToolTip As String
        Get
            Dim tmpToolTip As String
            tmpToolTip = UserDefinedToolTip("EnrolmentFee")
            If tmpToolTip = "" Then tmpToolTip = "Enter EnrolmentFee"
            Return tmpToolTip
        End Get
    End Property

#End Region


#Region "VATValue Property (tblApplicationLine.VATValue)"

    ''' <summary>
    ''' VATValue is formatted the same way, with the hook first and the current culture's currency
    ''' format as the fallback.
    ''' </summary>
    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim formatted As String = ""

            If Not UserGetFormattedValue("VATValue", formatted) Then
                formatted = String.Format("{0:c}", VATValue)
            End If

            Return formatted
        End Get

    End Property

    <Tortenix.Core.VSEditor("tblApplicationLine", "VATValue")>
    Public Property VATValue As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                ' In design mode VATValue returns 1, matching the other numeric columns.
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.VATValue
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Decimal)
            ' The prior VAT amount is captured here for PropertyModified before the model is
            ' changed.
            Dim oldValue = ItemModel.VATValue

            ' VATValue_Formatted is raised together with VATValue so bound currency text refreshes
            ' on a change.
            If ChangePropertyValue(ItemModel.VATValue, value, "VATValue") Then
                RaisePropertyChanged("VATValue")
                RaisePropertyChanged("VATValue_Formatted")
            End If

            ' The model is flagged as modified even if the amount was unchanged.
            ItemModel.MarkAsModified
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("VATValue", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property VATValue_Label As String
        Get
            Dim lbl As String = ""

            If Not UserGetLabelDsc("VATValue", lbl) Then
                ' The default passed here equals the key itself, so without a user label or a
                ' stored text the raw key "VATValue" is shown.
                lbl = EnsembleViewModel.GetTextString("VATValue", "VATValue")
            End If

            Return lbl
        End Get
    End Property

    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vNo
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vYes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vOnlyAdd
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.vEdit Then
                        ' Under vOnlyAdd, a zero VAT amount hides the field when editing an
                        ' existing line.
                        If VATValue = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property VATValue_ToolTip As String
        Get
            Dim tmpToolTip As String
            tmpToolTip = UserDefinedToolTip("VATValue")
            If tmpToolTip = "" Then tmpToolTip = "Enter VATValue"
            Return tmpToolTip
        End Get
    End Property

#End Region

#Region "VATCode Property (tblApplicationLine.VATCode)"

    ''' <summary>
    ''' VATCode is a nullable Guid, and its presence drives VATCode_IsChecked and the vOnlyAdd rule
    ''' in VATCode_Visible.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblApplicationLine", "VATCode")>
    Public Property VATCode As Guid?
        Get
            ' In design mode a fixed parsed GUID is returned, so bindings see a code with HasValue
            ' True.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    ' Both branches give the same result as returning ItemModel.VATCode directly:
                    ' a stored code comes back as is, and a missing one as Nothing.
                    If ItemModel.VATCode.HasValue Then
                        Return ItemModel.VATCode
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If

        End Get
        Set(ByVal value As Guid?)
            ' Assigning Nothing is accepted and clears the code. VATCode_IsChecked relies on this
            ' when it is unchecked.
            Dim oldValue = ItemModel.VATCode

            ' Only VATCode itself is re-announced here. VATCode_IsChecked and VATCode_Visible,
            ' which depend on it, are raised by the IsChecked setter, not by this one.
            If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then
                RaisePropertyChanged("VATCode")
            End If

            ItemModel.MarkAsModified
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("VATCode", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim lbl As String = ""

            If Not UserGetLabelDsc("VATCode", lbl) Then
                lbl = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            End If

            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' A checkbox view of VATCode: the getter reports whether a code is present, and the setter
    ''' clears the code or picks a default one.
    ''' </summary>
    Public Property VATCode_IsChecked As Boolean
        Get
            Return VATCode.HasValue
        End Get
        Set(value As Boolean)
            ' The previous checked state is captured for PropertyModified before any branch
            ' changes VATCode.
            Dim oldValue As Boolean = VATCode.HasValue

            ' Unchecking clears VATCode through its own setter, which records that change and
            ' marks the row as modified.
            If Not value Then
                VATCode = Nothing
            Else
                ' When no codes are available, a message is shown and VATCode is left unchanged.
                ' When IsChecked is re-raised below, an unset code reads back as False and the
                ' checkbox returns to unchecked.
                If AvailableVATCodeLK.Count = 0 Then
                    Tortenix.Core.ViewModels.BaseViewModel.DisplayMessage("Select " & VATCode_Label, "No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
                Else
                    ' Checking assigns the first entry of AvailableVATCodeLK through
                    ' VATCode_VATCodeLK, even if a code was already chosen, and announces that
                    ' lookup property.
                    VATCode_VATCodeLK = AvailableVATCodeLK(0)
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If
            End If

            ' Raised in every branch so the view re-reads IsChecked from VATCode.HasValue.
            ' VATCode_Visible also depends on HasValue under vOnlyAdd in edit mode.
            RaisePropertyChanged("VATCode_IsChecked")
            RaisePropertyChanged("VATCode_Visible")

            ' The change is reported under the name VATCode_IsChecked, with the Boolean state
            ' captured before any branch ran.
            PropertyModified("VATCode_IsChecked", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vNo
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vYes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vOnlyAdd
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.vEdit Then
                        ' For a code, "empty" means no value: under vOnlyAdd, an edit-mode line
                        ' without a VATCode is hidden.
                        If Not VATCode.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property VATCode_ToolTip As String
        Get
            Dim tmpToolTip As String
            tmpToolTip = UserDefinedToolTip("VATCode")
            If tmpToolTip = "" Then tmpToolTip = "Enter VATCode"
            Return tmpToolTip
        End Get
    End Property

#End Region

#Region "VATRate Property (tblApplicationLine.VATRate)"

    ''' <summary>
    ''' VATRate is stored as a Single, unlike the Decimal money columns, and it has no Formatted
    ''' companion.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblApplicationLine", "VATRate")>
    Public Property VATRate As Single
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.VATRate
                Else
                    ' Nothing here becomes the Single default 0.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Single)
            Dim oldValue = ItemModel.VATRate

            ' Because VATRate has no formatted text, only VATRate itself is re-announced on a
            ' change.
            If ChangePropertyValue(ItemModel.VATRate, value, "VATRate") Then
                RaisePropertyChanged("VATRate")
            End If

            ' As in the other setters, the model, the row and an attached ParentCollection are all
            ' flagged, whether or not the rate changed.
            ItemModel.MarkAsModified
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("VATRate", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property VATRate_Label As String
        Get
            Dim lbl As String = ""

            If Not UserGetLabelDsc("VATRate", lbl) Then
                lbl = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            End If

            Return lbl
        End Get
    End Property

    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vNo
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vYes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vOnlyAdd
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.vEdit Then
                        ' The rate is compared with 0 as a Single: under vOnlyAdd in edit mode, a
                        ' rate of 0.2 shows the field and exactly 0 hides it.
                        If VATRate = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property VATRate_ToolTip As String
        Get
            Dim tmpToolTip As String
            tmpToolTip = UserDefinedToolTip("VATRate")
            If tmpToolTip = "" Then tmpToolTip = "Enter VATRate"
            Return tmpToolTip
        End Get
    End Property

#End Region


#Region "DiscountCodeID Property (tblApplicationLine.DiscountCodeID)"


    ''' <summary>
    ''' DiscountCodeID is a nullable Guid. DiscountCodeID_IsChecked and DiscountCodeID_Visible both
    ''' depend on whether it has a value.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblApplicationLine", "DiscountCodeID")>
    Public Property DiscountCodeID As Guid?
        Get
            ' In design mode the same fixed GUID is returned as for VATCode, so HasValue reads
            ' True in the designer.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    If ItemModel.DiscountCodeID.HasValue Then
                        Return ItemModel.DiscountCodeID
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If

        End Get
        Set(ByVal value As Guid?)
            ' The prior ID, possibly Nothing, is captured for PropertyModified.
            Dim oldValue = ItemModel.DiscountCodeID

            ' Assigning Nothing clears the ID, and only DiscountCodeID itself is re-announced
            ' here.
            If ChangePropertyValue(ItemModel.DiscountCodeID, value, "DiscountCodeID") Then
                RaisePropertyChanged("DiscountCodeID")
            End If

            ItemModel.MarkAsModified
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("DiscountCodeID", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim lbl As String = ""

            If Not UserGetLabelDsc("DiscountCodeID", lbl) Then
                ' Fallback label text used only when UserGetLabelDsc supplies nothing.
                lbl = EnsembleViewModel.GetTextString("DiscountCodeID", "Discount Code ID")
            End If

            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of DiscountCodeID, whose getter reports only whether an ID is present.
    ''' </summary>
    Public Property DiscountCodeID_IsChecked As Boolean
        Get
            Return DiscountCodeID.HasValue
        End Get
        Set(value As Boolean)
            ' The previous checked state is captured as a Boolean before any change is made.
            Dim oldValue As Boolean = DiscountCodeID.HasValue

            If Not value Then
                ' Unchecking clears DiscountCodeID through its own setter, which records that
                ' change and marks the row as modified.
                DiscountCodeID = Nothing
            Else
            End If

            ' Re-raised in both branches so the view re-reads the checked state from
            ' DiscountCodeID.HasValue and refreshes DiscountCodeID_Visible.
            RaisePropertyChanged("DiscountCodeID_IsChecked")
            RaisePropertyChanged("DiscountCodeID_Visible")

            ' The change is reported under the name DiscountCodeID_IsChecked, with the Boolean
            ' state captured before the change.
            PropertyModified("DiscountCodeID_IsChecked", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vNo
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vYes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vOnlyAdd
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.vEdit Then
                        ' Under vOnlyAdd, an edit-mode line without a DiscountCodeID is hidden,
                        ' and one with an ID is shown.
                        If Not DiscountCodeID.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ToolTip As String
        Get
            Dim tmpToolTip As String
            tmpToolTip = UserDefinedToolTip("DiscountCodeID")
            If tmpToolTip = "" Then tmpToolTip = "Enter DiscountCodeID"
            Return tmpToolTip
        End Get
    End Property

#End Region

#Region "DiscountCodeDsc Property (tblApplicationLine.DiscountCodeDsc)"


    ''' <summary>
    ''' MaxLength:=50 in the attribute records the column length. The setter below does not check or
    ''' shorten the string itself.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblApplicationLine", "DiscountCodeDsc", MaxLength:=50)>
    Public Property DiscountCodeDsc As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                ' In design mode a literal description is returned so text bindings have visible
                ' content.
                Return "(DiscountCodeDsc Value)"
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.DiscountCodeDsc
                Else
                    ' Unlike the numeric columns, a missing ItemModel yields a real Nothing string
                    ' here.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored entirely: the model keeps its text, and no flags or
            ' PropertyModified call occur. An empty string, by contrast, is written and marks the
            ' row as modified.
            If Not value Is Nothing Then
                Dim oldValue = ItemModel.DiscountCodeDsc
                If ChangePropertyValue(ItemModel.DiscountCodeDsc, value, "DiscountCodeDsc") Then
                    RaisePropertyChanged("DiscountCodeDsc")
                End If

                ItemModel.MarkAsModified
                If Attached Then ParentCollection.Modified = True
                Modified = True

                ' Reported only inside the Nothing guard, so a rejected Nothing assignment leaves
                ' no change record.
                PropertyModified("DiscountCodeDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeDsc_Label As String
        Get
            Dim lbl As String = ""

            If Not UserGetLabelDsc("DiscountCodeDsc", lbl) Then
                lbl = EnsembleViewModel.GetTextString("DiscountCodeDsc", "Discount Code")
            End If

            Return lbl
        End Get
    End Property

    Public ReadOnly Property DiscountCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vNo
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vYes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vOnlyAdd
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.vEdit Then
                        ' VB's = operator treats Nothing like "", so under vOnlyAdd in edit mode
                        ' both a missing and an empty description hide the field.
                        If DiscountCodeDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property DiscountCodeDsc_ToolTip As String
        Get
            Dim tmpToolTip As String
            tmpToolTip = UserDefinedToolTip("DiscountCodeDsc")
            If tmpToolTip = "" Then tmpToolTip = "Enter DiscountCodeDsc"
            Return tmpToolTip
        End Get
    End Property

#End Region

#Region "DiscountCodeAmt Property (tblApplicationLine.DiscountCodeAmt)"

    ''' <summary>
    ''' The discount amount is formatted as currency unless UserGetFormattedValue supplies its own
    ''' text.
    ''' </summary>
    Public ReadOnly Property DiscountCodeAmt_Formatted As String
        Get
            Dim formatted As String = ""

            If Not UserGetFormattedValue("DiscountCodeAmt", formatted) Then
                formatted = String.Format("{0:c}", DiscountCodeAmt)
            End If

            Return formatted
        End Get

    End Property

    <Tortenix.Core.VSEditor("tblApplicationLine", "DiscountCodeAmt")>
    Public Property DiscountCodeAmt As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.DiscountCodeAmt
                Else
                    ' Yields 0 when there is no ItemModel, which the vOnlyAdd rule treats as
                    ' empty.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Decimal)
            Dim oldValue = ItemModel.DiscountCodeAmt

            ' The amount and its formatted text are re-announced only when ChangePropertyValue
            ' reports a change.
            If ChangePropertyValue(ItemModel.DiscountCodeAmt, value, "DiscountCodeAmt") Then
                RaisePropertyChanged("DiscountCodeAmt")
                RaisePropertyChanged("DiscountCodeAmt_Formatted")
            End If

            ' The model, the row and an attached ParentCollection are flagged even when the value
            ' is unchanged.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("DiscountCodeAmt", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Dim lbl As String = ""

            If Not UserGetLabelDsc("DiscountCodeAmt", lbl) Then
                lbl = EnsembleViewModel.GetTextString("DiscountCodeAmt", "Discount Code Amt")
            End If

            Return lbl
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeAmt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vNo
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vYes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vOnlyAdd
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.vEdit Then
                        ' Under vOnlyAdd, a zero discount amount hides the field when editing, and
                        ' any other amount shows it.
                        If DiscountCodeAmt = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_ToolTip As String
        Get
            Dim tmpToolTip As String
            tmpToolTip = UserDefinedToolTip("DiscountCodeAmt")
            If tmpToolTip = "" Then tmpToolTip = "Enter DiscountCodeAmt"
            Return tmpToolTip
        End Get
    End Property

#End Region

#Region "DiscountCodeValue Property (tblApplicationLine.DiscountCodeValue)"

    ''' <summary>
    ''' DiscountCodeValue is a separate Decimal column from DiscountCodeAmt, with the same
    ''' formatting, setter and visibility rules.
    ''' </summary>
    Public ReadOnly Property DiscountCodeValue_Formatted As String
        Get
            Dim formatted As String = ""

            If Not UserGetFormattedValue("DiscountCodeValue", formatted) Then
                formatted = String.Format("{0:c}", DiscountCodeValue)
            End If

            Return formatted
        End Get

    End Property

    <Tortenix.Core.VSEditor("tblApplicationLine", "DiscountCodeValue")>
    Public Property DiscountCodeValue As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.DiscountCodeValue
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Decimal)
            ' The old value is captured before the model is changed so PropertyModified can report
            ' both sides.
            Dim oldValue = ItemModel.DiscountCodeValue

            If ChangePropertyValue(ItemModel.DiscountCodeValue, value, "DiscountCodeValue") Then
                RaisePropertyChanged("DiscountCodeValue")
                ' DiscountCodeValue_Formatted is raised alongside the value so displayed currency
                ' text stays in step with it.
                RaisePropertyChanged("DiscountCodeValue_Formatted")
            End If

            ItemModel.MarkAsModified
            If Attached Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("DiscountCodeValue", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DiscountCodeValue_Label As String
        Get
            Dim lbl As String = ""

            If Not UserGetLabelDsc("DiscountCodeValue", lbl) Then
                lbl = EnsembleViewModel.GetTextString("DiscountCodeValue", "Discount Code Value")
            End If

            Return lbl
        End Get
    End Property

    Public ReadOnly Property DiscountCodeValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vNo
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vYes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vOnlyAdd
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.vEdit Then
                        ' Under vOnlyAdd, an edit-mode line with DiscountCodeValue exactly 0 is
                        ' hidden.
                        If DiscountCodeValue = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property DiscountCodeValue_ToolTip As String
        Get
            Dim tmpToolTip As String
            tmpToolTip = UserDefinedToolTip("DiscountCodeValue")
            If tmpToolTip = "" Then tmpToolTip = "Enter DiscountCodeValue"
            Return tmpToolTip
        End Get
    End Property

#End Region

#Region "DiscountCodeType Property (tblApplicationLine.DiscountCodeType)"
    ''' <summary>
    ''' DiscountCodeType is a plain Integer column with no Formatted companion. In design mode it
    ''' reads 1, and without an ItemModel it reads 0.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblApplicationLine", "DiscountCodeType")>
    Public Property DiscountCodeType As Integer
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.DiscountCodeType
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            Dim oldValue = ItemModel.DiscountCodeType

            ' Only DiscountCodeType is re-announced on a change. Labels and visibility are not
            ' re-raised by this setter.
            If ChangePropertyValue(ItemModel.DiscountCodeType, value, "DiscountCodeType") Then
                RaisePropertyChanged("DiscountCodeType")
            End If

            ItemModel.MarkAsModified
            If Attached Then ParentCollection.Modified = True
            Modified = True

            ' The change is reported after the model, the row and an attached ParentCollection
            ' have been flagged as modified.
            PropertyModified("DiscountCodeType", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DiscountCodeType_Label As String
        Get
            Dim lbl As String = ""

            If Not UserGetLabelDsc("DiscountCodeType", lbl) Then
                lbl = EnsembleViewModel.GetTextString("DiscountCodeType", "Discount Code Type")
            End If

            Return lbl
        End Get
    End Property

    Public ReadOnly Property DiscountCodeType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vNo
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vYes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.vOnlyAdd
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.vEdit Then
                        ' Under vOnlyAdd, a type of 0 hides the field when editing an existing
                        ' line, and any other integer shows it.
                        If DiscountCodeType = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property DiscountCodeType_ToolTip As String
        Get
            Dim tmpToolTip As String
            tmpToolTip = UserDefinedToolTip("DiscountCodeType")
            ' As with every tooltip here, an empty or Nothing hook result falls back to the fixed
            ' "Enter DiscountCodeType" prompt.
            If tmpToolTip = "" Then tmpToolTip = "Enter DiscountCodeType"
            Return tmpToolTip
        End Get
    End Property

#End Region

End Class
