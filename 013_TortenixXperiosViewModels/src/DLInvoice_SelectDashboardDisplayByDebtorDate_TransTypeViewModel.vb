' Wraps one DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeModel row so a view can bind to
' it. Each field of the row model is exposed as a typed property, usually with _Formatted, _Label,
' _Visible and _ToolTip companions. Getters read through ItemModel, which is the base class's
' ItemModelBase seen as the row type, and setters write back through ChangePropertyValue and then
' raise change notifications. Text and visibility first ask the inherited user hooks and fall back
' to fixed rules only when a hook gives nothing. The constructor links the row to its parent
' collection, and the two properties at the end pass that collection's parent view models on. In
' design mode every value getter returns a fixed placeholder instead of reading the model.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' One instance serves one row. Its inherited ViewMode and user hooks decide which branch each
''' shared presentation rule below takes, so the same row can look different in Edit mode and in
''' other modes.
''' </summary>
Public Class DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeViewModel
    Inherits ListItemBaseViewModel

#Region "Constructors"
    ''' <summary>
    ''' The parent link and attach flag are recorded only outside design mode. A designer-created
    ''' instance therefore has no parent, and ParentUpdateableViewModel and ParentContainerViewModel
    ''' return Nothing for it. With Attach False, the row keeps its parent link but is not added to
    ''' the parent's VmList.
    ''' </summary>
    Public Sub New(ParentCollection As DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeViewModelCollection, Attach As Boolean)
        MyBase.New

        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' The add goes through ParentCollection, which reads ParentListCollection. That field
            ' must be assigned on the line above before this runs, or the lookup would find no
            ' parent.
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' ItemTypeDsc is assigned before InitialiseViewModel is called, so initialisation runs
        ' with the parent link, the attach flag and this descriptor already in place.
        ItemTypeDsc = "DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypes"
        InitialiseViewModel()
    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' Typed read of the base class's ParentListCollection. It holds whatever the constructor
    ''' stored, or the base default when design mode skipped the assignment.
    ''' </summary>
    Public ReadOnly Property ParentCollection As DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base member so callers get the row type directly. The getter converts the base's
    ''' ItemModelBase, and the setter stores into it, so base code and this class share one model
    ''' instance. Every value property below reads and writes through here, so swapping the model
    ''' changes all fields at once, but this setter raises no property notifications of its own.
    ''' </summary>
    Public Shadows Property ItemModel As DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeModel)
            MyBase.ItemModelBase = value
        End Set
    End Property


''' <summary>
''' A user hook may supply the text. UserGetFormattedValue fills formattedValue by reference and
''' returns True when it did. Otherwise Cost is interpolated with the current culture: a Decimal of
''' 12.50 keeps its scale and gives "12.50" where the decimal separator is a point, or "12,50" where
''' it is a comma.
''' </summary>
Public ReadOnly Property Cost_Formatted As String
    Get
        Dim formattedValue As String = ""
        If Not UserGetFormattedValue(NameOf(Cost), formattedValue) Then
            formattedValue = $"{Cost}"
        End If
        Return formattedValue
    End Get
End Property

''' <summary>
''' The attribute passes the property name. Unlike the string fields, the numeric fields carry no
''' MaxLength.
''' </summary>
<VSEditor("", NameOf(Cost))> _
Public Property Cost As Decimal
    Get
        ' The constant 1 lets a designer render the row with no model loaded.
        If Bootstrapper.IsDesignMode Then
            Return 1
        Else
            Return Me.ItemModel?.Cost
        End If
    End Get
    Set(value As Decimal)
        ' Assignments are dropped while no model is attached. ChangePropertyValue performs the
        ' write, and notifications follow only when it reports a change, so assigning the value
        ' already held raises nothing.
        If Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.Cost, value, NameOf(Cost)) Then
                ' Cost_Formatted is raised as well because its text derives from Cost.
                ' Cost_Visible also reads Cost but is not raised here, so a binding to it picks up
                ' the new value only when something else signals it.
                RaisePropertyChanged(NameOf(Cost))
                RaisePropertyChanged(NameOf(Cost_Formatted))
            End If
        End If
    End Set
End Property

''' <summary>
''' The label comes from the user hook when one is defined. Otherwise a language string keyed by the
''' property name is used, with "Cost" as the built-in text when no translation exists.
''' </summary>
Public ReadOnly Property Cost_Label As String
    Get
        Dim userDefinedLabel As String = ""
        If Not UserGetLabelDsc(NameOf(Cost), userDefinedLabel) Then
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(Cost), "Cost")
        End If
        Return userDefinedLabel
    End Get
End Property

''' <summary>
''' UserCodeCheckVisibility returns a three-way answer. False and True are final, and
''' CheckOtherConditions defers to this property's own rule, which depends on ViewMode and the
''' current value.
''' </summary>
Public ReadOnly Property Cost_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(Cost))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                ' In Edit mode a zero amount is hidden. For example, Cost 0 gives False and Cost
                ' 12.5 gives True. In any other mode the field shows whatever its value.
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    visibleStatus = (Cost <> 0)
                Else
                    visibleStatus = True
                End If

            ' Any enum value not listed above hides the field.
            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property Cost_ToolTip As String
    Get
        ' Returns the user-defined tooltip as it is. For this field an empty result stays empty,
        ' with no language lookup, unlike PupilFirstName, PupilLastName and SiblingDiscount.
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(Cost))
        If userDefinedToolTip = "" Then
            userDefinedToolTip = ""
        End If
        Return userDefinedToolTip
    End Get
End Property

''' <summary>
''' Same hook-then-interpolate scheme as Cost_Formatted. Without a hook, a Discount of 5 gives "5"
''' and a Discount of 5.00 gives "5.00", because Decimal keeps the scale it was stored with.
''' </summary>
Public ReadOnly Property Discount_Formatted As String
    Get
        Dim formattedValue As String = ""
        If Not UserGetFormattedValue(NameOf(Discount), formattedValue) Then
            formattedValue = $"{Discount}"
        End If
        Return formattedValue
    End Get
End Property

<VSEditor("", NameOf(Discount))> _
Public Property Discount As Decimal
    Get
        If Bootstrapper.IsDesignMode Then
            Return 1
        Else
            Return Me.ItemModel?.Discount
        End If
    End Get
    Set(value As Decimal)
        ' Guarded like Cost: there is no write without a model, and Discount_Formatted is raised
        ' only when ChangePropertyValue reports the value changed.
        If Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.Discount, value, NameOf(Discount)) Then
                RaisePropertyChanged(NameOf(Discount))
                RaisePropertyChanged(NameOf(Discount_Formatted))
            End If
        End If
    End Set
End Property

Public ReadOnly Property Discount_Label As String
    Get
        Dim userDefinedLabel As String = ""
        ' The fallback text "Discount" matches the fallback for DiscountDsc_Label. The language
        ' keys differ ("Discount" and "DiscountDsc"), so translations can still tell the two
        ' apart.
        If Not UserGetLabelDsc(NameOf(Discount), userDefinedLabel) Then
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(Discount), "Discount")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property Discount_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(Discount))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                ' When the hook answers CheckOtherConditions in Edit mode, a zero discount is
                ' hidden. Outside Edit mode it is shown even when zero.
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    visibleStatus = (Discount <> 0)
                Else
                    visibleStatus = True
                End If

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property Discount_ToolTip As String
    Get
        ' The user tooltip is passed through unchanged, and an empty value means no tooltip.
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(Discount))
        If userDefinedToolTip = "" Then
            userDefinedToolTip = ""
        End If
        Return userDefinedToolTip
    End Get
End Property

''' <summary>
''' Without a user format, DiscountCodeAmt uses default Decimal text in the current culture, with no
''' currency symbol. GoodsValue_Formatted is the field that adds one.
''' </summary>
Public ReadOnly Property DiscountCodeAmt_Formatted As String
    Get
        Dim formattedValue As String = ""
        If Not UserGetFormattedValue(NameOf(DiscountCodeAmt), formattedValue) Then
            formattedValue = $"{DiscountCodeAmt}"
        End If
        Return formattedValue
    End Get
End Property

<VSEditor("", NameOf(DiscountCodeAmt))> _
Public Property DiscountCodeAmt As Decimal
    Get
        If Bootstrapper.IsDesignMode Then
            Return 1
        Else
            Return Me.ItemModel?.DiscountCodeAmt
        End If
    End Get
    Set(value As Decimal)
        ' Same guarded write as the other amounts. DiscountCodeAmt_Formatted is refreshed in the
        ' same step so bound text stays in step with the value.
        If Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.DiscountCodeAmt, value, NameOf(DiscountCodeAmt)) Then
                RaisePropertyChanged(NameOf(DiscountCodeAmt))
                RaisePropertyChanged(NameOf(DiscountCodeAmt_Formatted))
            End If
        End If
    End Set
End Property

Public ReadOnly Property DiscountCodeAmt_Label As String
    Get
        Dim userDefinedLabel As String = ""
        If Not UserGetLabelDsc(NameOf(DiscountCodeAmt), userDefinedLabel) Then
            ' The built-in label "Discount Code Amt" is used only when neither the user hook nor
            ' the language table supplies text.
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(DiscountCodeAmt), "Discount Code Amt")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(DiscountCodeAmt))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    ' Edit-mode rule: an amount of 0 is hidden, while any non-zero amount,
                    ' including a negative one such as -3, is shown.
                    visibleStatus = (DiscountCodeAmt <> 0)
                Else
                    visibleStatus = True
                End If

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property DiscountCodeAmt_ToolTip As String
    Get
        ' Tooltip comes only from UserDefinedToolTip. When it returns "", the field has no
        ' tooltip.
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(DiscountCodeAmt))
        If userDefinedToolTip = "" Then
            userDefinedToolTip = ""
        End If
        Return userDefinedToolTip
    End Get
End Property

''' <summary>
''' MaxLength 255 travels on the attribute only. The setter below neither trims nor checks length,
''' so a longer string reaches the model unchanged.
''' </summary>
<VSEditor("", NameOf(DiscountCodeDsc), MaxLength:=255)>
Public Property DiscountCodeDsc As String
    Get
        ' The design-time placeholder is the property name in brackets, so each text column is
        ' easy to identify in a designer.
        If Bootstrapper.IsDesignMode Then
            Return "(DiscountCodeDsc Value)"
        Else
            Return Me.ItemModel?.DiscountCodeDsc
        End If
    End Get
    Set(value As String)
        ' A Nothing value is ignored along with a missing model, so the field can be cleared only
        ' by assigning "". As a string it has no _Formatted companion, and only its own name is
        ' raised.
        If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.DiscountCodeDsc, value, NameOf(DiscountCodeDsc)) Then
                RaisePropertyChanged(NameOf(DiscountCodeDsc))
            End If
        End If
    End Set
End Property

Public ReadOnly Property DiscountCodeDsc_Label As String
    Get
        Dim userDefinedLabel As String = ""
        If Not UserGetLabelDsc(NameOf(DiscountCodeDsc), userDefinedLabel) Then
            ' The fallback text drops the "Dsc" suffix, so the built-in label reads "Discount
            ' Code".
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(DiscountCodeDsc), "Discount Code")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property DiscountCodeDsc_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(DiscountCodeDsc))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    ' In VB, Nothing compares equal to "". Both an empty description and one read
                    ' back as Nothing from an absent model therefore hide the field in Edit mode.
                    visibleStatus = (DiscountCodeDsc <> "")
                Else
                    visibleStatus = True
                End If

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property DiscountCodeDsc_ToolTip As String
    Get
        ' An empty user tooltip is returned as it is.
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(DiscountCodeDsc))
        If userDefinedToolTip = "" Then
            userDefinedToolTip = ""
        End If
        Return userDefinedToolTip
    End Get
End Property

''' <summary>
''' Same 255-character attribute limit as DiscountCodeDsc, again not checked in the setter.
''' </summary>
<VSEditor("", NameOf(DiscountDsc), MaxLength:=255)>
Public Property DiscountDsc As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(DiscountDsc Value)"
        Else
            Return Me.ItemModel?.DiscountDsc
        End If
    End Get
    Set(value As String)
        ' A Nothing value is rejected here too, so a model value can move between texts and "" but
        ' is never set to Nothing through this property.
        If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.DiscountDsc, value, NameOf(DiscountDsc)) Then
                RaisePropertyChanged(NameOf(DiscountDsc))
            End If
        End If
    End Set
End Property

Public ReadOnly Property DiscountDsc_Label As String
    Get
        Dim userDefinedLabel As String = ""
        ' Keyed by "DiscountDsc" but with the same built-in text "Discount" as Discount_Label.
        If Not UserGetLabelDsc(NameOf(DiscountDsc), userDefinedLabel) Then
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(DiscountDsc), "Discount")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property DiscountDsc_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(DiscountDsc))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    ' In Edit mode a blank description hides the field. Elsewhere it is shown
                    ' blank.
                    visibleStatus = (DiscountDsc <> "")
                Else
                    visibleStatus = True
                End If

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property DiscountDsc_ToolTip As String
    Get
        ' Passes the user tooltip straight through.
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(DiscountDsc))
        If userDefinedToolTip = "" Then
            userDefinedToolTip = ""
        End If
        Return userDefinedToolTip
    End Get
End Property

''' <summary>
''' The only amount with a currency format: ":c" uses the current culture's currency symbol,
''' separators and decimal digits. For example, 1234.5 under en-US gives "$1,234.50", and a user
''' format from the hook overrides this.
''' </summary>
Public ReadOnly Property GoodsValue_Formatted As String
    Get
        Dim formattedValue As String = ""
        If Not UserGetFormattedValue(NameOf(GoodsValue), formattedValue) Then
            formattedValue = $"{GoodsValue:c}"
        End If
        Return formattedValue
    End Get
End Property

<VSEditor("", NameOf(GoodsValue))> _
Public Property GoodsValue As Decimal
    Get
        If Bootstrapper.IsDesignMode Then
            Return 1
        Else
            Return Me.ItemModel?.GoodsValue
        End If
    End Get
    Set(value As Decimal)
        ' The write and the refresh of GoodsValue_Formatted happen only with a model attached and
        ' only when ChangePropertyValue reports a difference.
        If Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.GoodsValue, value, NameOf(GoodsValue)) Then
                RaisePropertyChanged(NameOf(GoodsValue))
                RaisePropertyChanged(NameOf(GoodsValue_Formatted))
            End If
        End If
    End Set
End Property

Public ReadOnly Property GoodsValue_Label As String
    Get
        Dim userDefinedLabel As String = ""
        If Not UserGetLabelDsc(NameOf(GoodsValue), userDefinedLabel) Then
            ' "Goods Value" is the last-resort label after the user hook and the language lookup.
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(GoodsValue), "Goods Value")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property GoodsValue_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(GoodsValue))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    ' Edit mode hides a zero goods value. Any other mode always shows it.
                    visibleStatus = (GoodsValue <> 0)
                Else
                    visibleStatus = True
                End If

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property GoodsValue_ToolTip As String
    Get
        ' No language fallback: an empty user tooltip leaves the field without one.
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(GoodsValue))
        If userDefinedToolTip = "" Then
            userDefinedToolTip = ""
        End If
        Return userDefinedToolTip
    End Get
End Property

''' <summary>
''' Plain Decimal text in the current culture unless the user hook formats it. For example, 7.5
''' becomes "7.5".
''' </summary>
Public ReadOnly Property MultiDiscount_Formatted As String
    Get
        Dim formattedValue As String = ""
        If Not UserGetFormattedValue(NameOf(MultiDiscount), formattedValue) Then
            formattedValue = $"{MultiDiscount}"
        End If
        Return formattedValue
    End Get
End Property

<VSEditor("", NameOf(MultiDiscount))> _
Public Property MultiDiscount As Decimal
    Get
        If Bootstrapper.IsDesignMode Then
            Return 1
        Else
            Return Me.ItemModel?.MultiDiscount
        End If
    End Get
    Set(value As Decimal)
        ' Guarded, change-only write. MultiDiscount_Formatted is notified together with the value.
        If Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.MultiDiscount, value, NameOf(MultiDiscount)) Then
                RaisePropertyChanged(NameOf(MultiDiscount))
                RaisePropertyChanged(NameOf(MultiDiscount_Formatted))
            End If
        End If
    End Set
End Property

Public ReadOnly Property MultiDiscount_Label As String
    Get
        Dim userDefinedLabel As String = ""
        If Not UserGetLabelDsc(NameOf(MultiDiscount), userDefinedLabel) Then
            ' The built-in label is "Multi Discount", shown only when neither hook nor translation
            ' supplies one.
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(MultiDiscount), "Multi Discount")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property MultiDiscount_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(MultiDiscount))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    ' A zero multi discount is hidden in Edit mode and shown otherwise.
                    visibleStatus = (MultiDiscount <> 0)
                Else
                    visibleStatus = True
                End If

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property MultiDiscount_ToolTip As String
    Get
        ' The user tooltip is used as it is.
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(MultiDiscount))
        If userDefinedToolTip = "" Then
            userDefinedToolTip = ""
        End If
        Return userDefinedToolTip
    End Get
End Property

''' <summary>
''' MaxLength is 256 here, one more than the other long descriptions. As with them, the limit is not
''' applied by the setter.
''' </summary>
<VSEditor("", NameOf(Narrative), MaxLength:=256)>
Public Property Narrative As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(Narrative Value)"
        Else
            Return Me.ItemModel?.Narrative
        End If
    End Get
    Set(value As String)
        ' Nothing is ignored. Assign "" to blank the narrative.
        If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.Narrative, value, NameOf(Narrative)) Then
                RaisePropertyChanged(NameOf(Narrative))
            End If
        End If
    End Set
End Property

Public ReadOnly Property Narrative_Label As String
    Get
        Dim userDefinedLabel As String = ""
        If Not UserGetLabelDsc(NameOf(Narrative), userDefinedLabel) Then
            ' With no user label or translation, the label is "Narrative".
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(Narrative), "Narrative")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property Narrative_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(Narrative))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    ' In Edit mode an empty narrative, or Nothing, hides the field because of VB's
                    ' Nothing-equals-"" string comparison.
                    visibleStatus = (Narrative <> "")
                Else
                    visibleStatus = True
                End If

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property Narrative_ToolTip As String
    Get
        ' No language fallback for this tooltip.
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(Narrative))
        If userDefinedToolTip = "" Then
            userDefinedToolTip = ""
        End If
        Return userDefinedToolTip
    End Get
End Property

''' <summary>
''' MaxLength 30 on the attribute. Values longer than that still pass through the setter unchanged.
''' </summary>
<VSEditor("", NameOf(PupilFirstName), MaxLength:=30)>
Public Property PupilFirstName As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(PupilFirstName Value)"
        Else
            Return Me.ItemModel?.PupilFirstName
        End If
    End Get
    Set(value As String)
        ' Writes only a non-Nothing value into an attached model, and raises PupilFirstName only
        ' on an actual change.
        If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.PupilFirstName, value, NameOf(PupilFirstName)) Then
                RaisePropertyChanged(NameOf(PupilFirstName))
            End If
        End If
    End Set
End Property

Public ReadOnly Property PupilFirstName_Label As String
    Get
        Dim userDefinedLabel As String = ""
        If Not UserGetLabelDsc(NameOf(PupilFirstName), userDefinedLabel) Then
            ' "Pupil First Name" is the built-in label text.
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(PupilFirstName), "Pupil First Name")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property PupilFirstName_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(PupilFirstName))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    ' Edit mode hides an empty first name. Other modes show it regardless.
                    visibleStatus = (PupilFirstName <> "")
                Else
                    visibleStatus = True
                End If

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property PupilFirstName_ToolTip As String
    Get
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(PupilFirstName))
        If userDefinedToolTip = "" Then
            ' Unlike most fields, an empty user tooltip falls back to the language string
            ' "PupilFirstName_ToolTip". Its default is "", so the result stays empty when no
            ' translation exists.
            userDefinedToolTip = XperiosLanguage.GetLanguageString("PupilFirstName_ToolTip", "")
        End If
        Return userDefinedToolTip
    End Get
End Property

''' <summary>
''' Same 30-character attribute limit as PupilFirstName.
''' </summary>
<VSEditor("", NameOf(PupilLastName), MaxLength:=30)>
Public Property PupilLastName As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(PupilLastName Value)"
        Else
            Return Me.ItemModel?.PupilLastName
        End If
    End Get
    Set(value As String)
        ' A Nothing value or a missing model leaves the stored last name untouched.
        If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.PupilLastName, value, NameOf(PupilLastName)) Then
                RaisePropertyChanged(NameOf(PupilLastName))
            End If
        End If
    End Set
End Property

Public ReadOnly Property PupilLastName_Label As String
    Get
        Dim userDefinedLabel As String = ""
        If Not UserGetLabelDsc(NameOf(PupilLastName), userDefinedLabel) Then
            ' Fallback label text is "Pupil Last Name".
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(PupilLastName), "Pupil Last Name")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property PupilLastName_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(PupilLastName))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    ' An empty last name is hidden only in Edit mode.
                    visibleStatus = (PupilLastName <> "")
                Else
                    visibleStatus = True
                End If

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property PupilLastName_ToolTip As String
    Get
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(PupilLastName))
        If userDefinedToolTip = "" Then
            ' Falls back to the language key "PupilLastName_ToolTip" when the user gives none.
            ' With no translation, the tooltip is "".
            userDefinedToolTip = XperiosLanguage.GetLanguageString("PupilLastName_ToolTip", "")
        End If
        Return userDefinedToolTip
    End Get
End Property

''' <summary>
''' Default Decimal text unless a user format applies. For example, 250.00 stays "250.00" because
''' the stored scale is kept.
''' </summary>
Public ReadOnly Property RemissionAmt_Formatted As String
    Get
        Dim formattedValue As String = ""
        If Not UserGetFormattedValue(NameOf(RemissionAmt), formattedValue) Then
            formattedValue = $"{RemissionAmt}"
        End If
        Return formattedValue
    End Get
End Property

<VSEditor("", NameOf(RemissionAmt))> _
Public Property RemissionAmt As Decimal
    Get
        If Bootstrapper.IsDesignMode Then
            Return 1
        Else
            Return Me.ItemModel?.RemissionAmt
        End If
    End Get
    Set(value As Decimal)
        ' With a model attached, ChangePropertyValue decides whether anything changed. Only then
        ' are RemissionAmt and its formatted text raised.
        If Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.RemissionAmt, value, NameOf(RemissionAmt)) Then
                RaisePropertyChanged(NameOf(RemissionAmt))
                RaisePropertyChanged(NameOf(RemissionAmt_Formatted))
            End If
        End If
    End Set
End Property

Public ReadOnly Property RemissionAmt_Label As String
    Get
        Dim userDefinedLabel As String = ""
        If Not UserGetLabelDsc(NameOf(RemissionAmt), userDefinedLabel) Then
            ' The built-in label is "Remission Amt".
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(RemissionAmt), "Remission Amt")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property RemissionAmt_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(RemissionAmt))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    ' A zero remission amount is hidden in Edit mode. Any non-zero value, positive
                    ' or negative, is shown.
                    visibleStatus = (RemissionAmt <> 0)
                Else
                    visibleStatus = True
                End If

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property RemissionAmt_ToolTip As String
    Get
        ' An empty user tooltip is returned unchanged.
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(RemissionAmt))
        If userDefinedToolTip = "" Then
            userDefinedToolTip = ""
        End If
        Return userDefinedToolTip
    End Get
End Property

''' <summary>
''' MaxLength 50 on the attribute. The setter does not enforce it.
''' </summary>
<VSEditor("", NameOf(RemissionDsc), MaxLength:=50)>
Public Property RemissionDsc As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(RemissionDsc Value)"
        Else
            Return Me.ItemModel?.RemissionDsc
        End If
    End Get
    Set(value As String)
        ' Nothing is ignored, so "" is the way to clear the remission description.
        If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.RemissionDsc, value, NameOf(RemissionDsc)) Then
                RaisePropertyChanged(NameOf(RemissionDsc))
            End If
        End If
    End Set
End Property

Public ReadOnly Property RemissionDsc_Label As String
    Get
        Dim userDefinedLabel As String = ""
        If Not UserGetLabelDsc(NameOf(RemissionDsc), userDefinedLabel) Then
            ' The fallback label drops "Dsc" and reads "Remission".
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(RemissionDsc), "Remission")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property RemissionDsc_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(RemissionDsc))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    ' Hidden in Edit mode when empty or Nothing, and shown in every other mode.
                    visibleStatus = (RemissionDsc <> "")
                Else
                    visibleStatus = True
                End If

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property RemissionDsc_ToolTip As String
    Get
        ' Tooltip comes only from the user definition.
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(RemissionDsc))
        If userDefinedToolTip = "" Then
            userDefinedToolTip = ""
        End If
        Return userDefinedToolTip
    End Get
End Property

''' <summary>
''' Plain Decimal text unless the hook formats it. Percent or currency symbols appear only through
''' the hook.
''' </summary>
Public ReadOnly Property SiblingDiscount_Formatted As String
    Get
        Dim formattedValue As String = ""
        If Not UserGetFormattedValue(NameOf(SiblingDiscount), formattedValue) Then
            formattedValue = $"{SiblingDiscount}"
        End If
        Return formattedValue
    End Get
End Property

<VSEditor("", NameOf(SiblingDiscount))> _
Public Property SiblingDiscount As Decimal
    Get
        If Bootstrapper.IsDesignMode Then
            Return 1
        Else
            Return Me.ItemModel?.SiblingDiscount
        End If
    End Get
    Set(value As Decimal)
        ' Change-only write into an attached model, followed by both the value and the
        ' formatted-text notifications.
        If Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.SiblingDiscount, value, NameOf(SiblingDiscount)) Then
                RaisePropertyChanged(NameOf(SiblingDiscount))
                RaisePropertyChanged(NameOf(SiblingDiscount_Formatted))
            End If
        End If
    End Set
End Property

Public ReadOnly Property SiblingDiscount_Label As String
    Get
        Dim userDefinedLabel As String = ""
        If Not UserGetLabelDsc(NameOf(SiblingDiscount), userDefinedLabel) Then
            ' "Sibling Discount" is the text used when neither hook nor translation supplies a
            ' label.
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(SiblingDiscount), "Sibling Discount")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property SiblingDiscount_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(SiblingDiscount))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    ' Edit mode hides a sibling discount of exactly 0.
                    visibleStatus = (SiblingDiscount <> 0)
                Else
                    visibleStatus = True
                End If

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property SiblingDiscount_ToolTip As String
    Get
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(SiblingDiscount))
        If userDefinedToolTip = "" Then
            ' Falls back to the language key "SiblingDiscount_ToolTip" with an empty default, so
            ' only a translation can supply text when the user hook is blank.
            userDefinedToolTip = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "")
        End If
        Return userDefinedToolTip
    End Get
End Property

''' <summary>
''' Unformatted Decimal text unless a user format exists.
''' </summary>
Public ReadOnly Property SubsidyAmt_Formatted As String
    Get
        Dim formattedValue As String = ""
        If Not UserGetFormattedValue(NameOf(SubsidyAmt), formattedValue) Then
            formattedValue = $"{SubsidyAmt}"
        End If
        Return formattedValue
    End Get
End Property

<VSEditor("", NameOf(SubsidyAmt))> _
Public Property SubsidyAmt As Decimal
    Get
        If Bootstrapper.IsDesignMode Then
            Return 1
        Else
            Return Me.ItemModel?.SubsidyAmt
        End If
    End Get
    Set(value As Decimal)
        ' Ignored with no model. Otherwise SubsidyAmt and SubsidyAmt_Formatted are raised only on
        ' a real change.
        If Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.SubsidyAmt, value, NameOf(SubsidyAmt)) Then
                RaisePropertyChanged(NameOf(SubsidyAmt))
                RaisePropertyChanged(NameOf(SubsidyAmt_Formatted))
            End If
        End If
    End Set
End Property

Public ReadOnly Property SubsidyAmt_Label As String
    Get
        Dim userDefinedLabel As String = ""
        If Not UserGetLabelDsc(NameOf(SubsidyAmt), userDefinedLabel) Then
            ' The built-in label is "Subsidy Amt".
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(SubsidyAmt), "Subsidy Amt")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property SubsidyAmt_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(SubsidyAmt))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    ' A zero subsidy amount is hidden in Edit mode and shown in all other modes.
                    visibleStatus = (SubsidyAmt <> 0)
                Else
                    visibleStatus = True
                End If

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property SubsidyAmt_ToolTip As String
    Get
        ' User tooltip only, with an empty string when none is set.
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(SubsidyAmt))
        If userDefinedToolTip = "" Then
            userDefinedToolTip = ""
        End If
        Return userDefinedToolTip
    End Get
End Property

''' <summary>
''' MaxLength 50, the same as RemissionDsc, and likewise not checked on assignment.
''' </summary>
<VSEditor("", NameOf(SubsidyDsc), MaxLength:=50)>
Public Property SubsidyDsc As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(SubsidyDsc Value)"
        Else
            Return Me.ItemModel?.SubsidyDsc
        End If
    End Get
    Set(value As String)
        ' Nothing values are skipped, so an empty string is needed to clear the description.
        If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.SubsidyDsc, value, NameOf(SubsidyDsc)) Then
                RaisePropertyChanged(NameOf(SubsidyDsc))
            End If
        End If
    End Set
End Property

Public ReadOnly Property SubsidyDsc_Label As String
    Get
        Dim userDefinedLabel As String = ""
        If Not UserGetLabelDsc(NameOf(SubsidyDsc), userDefinedLabel) Then
            ' The fallback label reads "Subsidy".
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(SubsidyDsc), "Subsidy")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property SubsidyDsc_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(SubsidyDsc))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    ' Hidden in Edit mode when the description is blank.
                    visibleStatus = (SubsidyDsc <> "")
                Else
                    visibleStatus = True
                End If

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property SubsidyDsc_ToolTip As String
    Get
        ' The tooltip is taken from the user definition alone.
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(SubsidyDsc))
        If userDefinedToolTip = "" Then
            userDefinedToolTip = ""
        End If
        Return userDefinedToolTip
    End Get
End Property

Public ReadOnly Property TransDate_Formatted As String
    Get
        Dim formattedValue As String = ""
        If Not UserGetFormattedValue(NameOf(TransDate), formattedValue) Then
            ' Without a user format, the date shows a two-digit day, the month abbreviation and a
            ' two-digit year, so the century is not shown. This field formats with
            ' CurrentUICulture, while the interpolated fields use CurrentCulture, so the month
            ' name follows the UI language.
            formattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
        End If
        Return formattedValue
    End Get
End Property

<VSEditor("", NameOf(TransDate))> _
Public Property TransDate As Date
    Get
        If Bootstrapper.IsDesignMode Then
            ' The design-time text is converted by CDate, so the placeholder date depends on the
            ' current culture accepting that day-month-year form with an English month name.
            Return CDate("01-Jan-2000")
        Else
            Return Me.ItemModel?.TransDate
        End If
    End Get
    Set(value As Date)
        ' A change is written only with a model attached. TransDate_Formatted is refreshed with it
        ' because the formatted text depends on the date.
        If Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.TransDate, value, NameOf(TransDate)) Then
                RaisePropertyChanged(NameOf(TransDate))
                RaisePropertyChanged(NameOf(TransDate_Formatted))
            End If
        End If
    End Set
End Property

Public ReadOnly Property TransDate_Label As String
    Get
        Dim userDefinedLabel As String = ""
        If Not UserGetLabelDsc(NameOf(TransDate), userDefinedLabel) Then
            ' "Trans Date" is the built-in label.
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(TransDate), "Trans Date")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property TransDate_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(TransDate))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    ' CDate(Nothing) is Date's default value, so in Edit mode a date that was
                    ' never set is hidden and any other date is shown.
                    visibleStatus = (TransDate <> CDate(Nothing))
                Else
                    visibleStatus = True
                End If

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property TransDate_ToolTip As String
    Get
        ' An empty user tooltip stays empty.
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(TransDate))
        If userDefinedToolTip = "" Then
            userDefinedToolTip = ""
        End If
        Return userDefinedToolTip
    End Get
End Property

<VSEditor("", NameOf(TransID))> _
Public Property TransID As Guid
    Get
        If Bootstrapper.IsDesignMode Then
            ' The design-time placeholder is parsed from a fixed Guid string, so the designer
            ' never needs a model.
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            Return Me.ItemModel?.TransID
        End If
    End Get
    Set(value As Guid)
        ' Only the ID itself is raised on change, because no formatted companion exists for Guid
        ' fields.
        If Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.TransID, value, NameOf(TransID)) Then
                RaisePropertyChanged(NameOf(TransID))
            End If
        End If
    End Set
End Property

Public ReadOnly Property TransID_Label As String
    Get
        Dim userDefinedLabel As String = ""
        If Not UserGetLabelDsc(NameOf(TransID), userDefinedLabel) Then
            ' The fallback label is "Trans ID".
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(TransID), "Trans ID")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property TransID_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(TransID))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                ' Both branches yield True, so under CheckOtherConditions the ID is shown in every
                ' view mode. Only the user hook's False, or an unlisted enum value, hides it.
                visibleStatus = If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit, True, True)

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property TransID_ToolTip As String
    Get
        ' User tooltip only.
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(TransID))
        If userDefinedToolTip = "" Then
            userDefinedToolTip = ""
        End If
        Return userDefinedToolTip
    End Get
End Property

<VSEditor("", NameOf(TransLineID))> _
Public Property TransLineID As Guid
    Get
        If Bootstrapper.IsDesignMode Then
            ' Same fixed design-time Guid as TransID.
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            Return Me.ItemModel?.TransLineID
        End If
    End Get
    Set(value As Guid)
        ' Guarded, change-only write. Like TransID, it has no formatted text to refresh.
        If Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.TransLineID, value, NameOf(TransLineID)) Then
                RaisePropertyChanged(NameOf(TransLineID))
            End If
        End If
    End Set
End Property

Public ReadOnly Property TransLineID_Label As String
    Get
        Dim userDefinedLabel As String = ""
        If Not UserGetLabelDsc(NameOf(TransLineID), userDefinedLabel) Then
            ' "Trans Line ID" is the last-resort label.
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(TransLineID), "Trans Line ID")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property TransLineID_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(TransLineID))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                ' As with TransID, CheckOtherConditions shows the field in any mode, with no test
                ' on the value.
                visibleStatus = If(Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit, True, True)

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property TransLineID_ToolTip As String
    Get
        ' The user tooltip is returned unchanged.
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(TransLineID))
        If userDefinedToolTip = "" Then
            userDefinedToolTip = ""
        End If
        Return userDefinedToolTip
    End Get
End Property

''' <summary>
''' An Integer with no _Formatted companion, so views show its raw number.
''' </summary>
<VSEditor("", NameOf(TransType))> _
Public Property TransType As Integer
    Get
        If Bootstrapper.IsDesignMode Then
            Return 1
        Else
            Return Me.ItemModel?.TransType
        End If
    End Get
    Set(value As Integer)
        ' Raises only TransType, and only when ChangePropertyValue reports the stored value
        ' changed.
        If Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.TransType, value, NameOf(TransType)) Then
                RaisePropertyChanged(NameOf(TransType))
            End If
        End If
    End Set
End Property

Public ReadOnly Property TransType_Label As String
    Get
        Dim userDefinedLabel As String = ""
        If Not UserGetLabelDsc(NameOf(TransType), userDefinedLabel) Then
            ' The built-in label is "Trans Type".
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(TransType), "Trans Type")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property TransType_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(TransType))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    ' In Edit mode a TransType of 0 is hidden. For example, 1 or 2 is shown.
                    visibleStatus = (TransType <> 0)
                Else
                    visibleStatus = True
                End If

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property TransType_ToolTip As String
    Get
        ' No fallback text for this tooltip.
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(TransType))
        If userDefinedToolTip = "" Then
            userDefinedToolTip = ""
        End If
        Return userDefinedToolTip
    End Get
End Property

''' <summary>
''' MaxLength 30 on the attribute, not enforced by the setter.
''' </summary>
<VSEditor("", NameOf(VATCodeDsc), MaxLength:=30)>
Public Property VATCodeDsc As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(VATCodeDsc Value)"
        Else
            Return Me.ItemModel?.VATCodeDsc
        End If
    End Get
    Set(value As String)
        ' Nothing and a missing model both leave the model untouched.
        If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.VATCodeDsc, value, NameOf(VATCodeDsc)) Then
                RaisePropertyChanged(NameOf(VATCodeDsc))
            End If
        End If
    End Set
End Property

Public ReadOnly Property VATCodeDsc_Label As String
    Get
        Dim userDefinedLabel As String = ""
        If Not UserGetLabelDsc(NameOf(VATCodeDsc), userDefinedLabel) Then
            ' The fallback text is "VATCode", without a space, unlike the spaced fallbacks of most
            ' other fields.
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(VATCodeDsc), "VATCode")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property VATCodeDsc_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(VATCodeDsc))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    ' Hidden in Edit mode when the VAT code description is empty.
                    visibleStatus = (VATCodeDsc <> "")
                Else
                    visibleStatus = True
                End If

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property VATCodeDsc_ToolTip As String
    Get
        ' User tooltip only.
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(VATCodeDsc))
        If userDefinedToolTip = "" Then
            userDefinedToolTip = ""
        End If
        Return userDefinedToolTip
    End Get
End Property

''' <summary>
''' VATRate is a Single, so the default text uses Single formatting. A rate of 0.2 shows as "0.2" in
''' a point-decimal culture, not as a percentage.
''' </summary>
Public ReadOnly Property VATRate_Formatted As String
    Get
        Dim formattedValue As String = ""
        If Not UserGetFormattedValue(NameOf(VATRate), formattedValue) Then
            formattedValue = $"{VATRate}"
        End If
        Return formattedValue
    End Get
End Property

<VSEditor("", NameOf(VATRate))> _
Public Property VATRate As Single
    Get
        If Bootstrapper.IsDesignMode Then
            Return 1
        Else
            Return Me.ItemModel?.VATRate
        End If
    End Get
    Set(value As Single)
        ' For a Single, whether ChangePropertyValue sees a change depends on exact binary
        ' equality. Values that print alike may still count as different.
        If Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.VATRate, value, NameOf(VATRate)) Then
                RaisePropertyChanged(NameOf(VATRate))
                RaisePropertyChanged(NameOf(VATRate_Formatted))
            End If
        End If
    End Set
End Property

Public ReadOnly Property VATRate_Label As String
    Get
        Dim userDefinedLabel As String = ""
        If Not UserGetLabelDsc(NameOf(VATRate), userDefinedLabel) Then
            ' The built-in label is "VATRate", without a space.
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(VATRate), "VATRate")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property VATRate_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(VATRate))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    ' Edit mode hides the rate only when it is exactly zero. A rate of 0 is
                    ' hidden, while any non-zero rate is shown.
                    visibleStatus = (VATRate <> 0)
                Else
                    visibleStatus = True
                End If

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property VATRate_ToolTip As String
    Get
        ' The user tooltip is used as it is.
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(VATRate))
        If userDefinedToolTip = "" Then
            userDefinedToolTip = ""
        End If
        Return userDefinedToolTip
    End Get
End Property

''' <summary>
''' VATValue is a Decimal shown as plain text without a currency symbol, unlike
''' GoodsValue_Formatted.
''' </summary>
Public ReadOnly Property VATValue_Formatted As String
    Get
        Dim formattedValue As String = ""
        If Not UserGetFormattedValue(NameOf(VATValue), formattedValue) Then
            formattedValue = $"{VATValue}"
        End If
        Return formattedValue
    End Get
End Property

<VSEditor("", NameOf(VATValue))> _
Public Property VATValue As Decimal
    Get
        If Bootstrapper.IsDesignMode Then
            Return 1
        Else
            Return Me.ItemModel?.VATValue
        End If
    End Get
    Set(value As Decimal)
        ' Change-only write into an attached model, raising both VATValue and VATValue_Formatted.
        If Me.ItemModel IsNot Nothing Then
            If Me.ChangePropertyValue(Me.ItemModel.VATValue, value, NameOf(VATValue)) Then
                RaisePropertyChanged(NameOf(VATValue))
                RaisePropertyChanged(NameOf(VATValue_Formatted))
            End If
        End If
    End Set
End Property

Public ReadOnly Property VATValue_Label As String
    Get
        Dim userDefinedLabel As String = ""
        ' The fallback label is "VATValue".
        If Not UserGetLabelDsc(NameOf(VATValue), userDefinedLabel) Then
            userDefinedLabel = XperiosLanguage.GetLanguageString(NameOf(VATValue), "VATValue")
        End If
        Return userDefinedLabel
    End Get
End Property

Public ReadOnly Property VATValue_Visible As Boolean
    Get
        Dim visibleStatus As Boolean = False
        Select Case Me.UserCodeCheckVisibility(NameOf(VATValue))
            Case TortenixCoreEnums.CheckVisibilityEnum.False
                visibleStatus = False

            Case TortenixCoreEnums.CheckVisibilityEnum.True
                visibleStatus = True

            Case TortenixCoreEnums.CheckVisibilityEnum.CheckOtherConditions
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    ' A VAT value of 0 is hidden in Edit mode and shown in other modes.
                    visibleStatus = (VATValue <> 0)
                Else
                    visibleStatus = True
                End If

            Case Else
                visibleStatus = False
        End Select
        Return visibleStatus
    End Get
End Property

Public ReadOnly Property VATValue_ToolTip As String
    Get
        ' An empty user tooltip stays empty.
        Dim userDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(VATValue))
        If userDefinedToolTip = "" Then
            userDefinedToolTip = ""
        End If
        Return userDefinedToolTip
    End Get
End Property


    ''' <summary>
    ''' Overloads replaces the base member of this name for callers typed to this class. The value
    ''' comes from the parent collection, so a row with no parent, such as one created in design
    ''' mode, yields Nothing.
    ''' </summary>
    Public Overloads ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.ParentUpdateableViewModel
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Passes on the parent collection's container view model in the same way, returning Nothing
    ''' when this row has no parent collection.
    ''' </summary>
    Public Overloads ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.ParentContainerViewModel
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

    End Class
