' Presents one row of a list result as bindable view-model properties backed by ItemModel, the row
' model set through the class's other partial part. Each field has a value property that reads and
' writes ItemModel, plus _Label, _Visible and _ToolTip companions, and a _Formatted companion for
' the decimal, single and date fields. Each companion first asks a user hook:
' UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility or UserDefinedToolTip. Only when
' that hook gives nothing does the companion use its built-in rule. Setters write into ItemModel
' and raise change notifications for the value and its formatted text, so a row must have its
' ItemModel attached before edits have any effect.
Imports Tortenix.Core.Impl
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Core

Partial Public Class DLInvoice_SelectDashboardDisplayByDebtor_TransTypeViewModel
    ''' <summary>
    ''' UserGetFormattedValue gets the first chance to supply the text. Only when it returns False
    ''' is Cost formatted with the current culture and no specifier, so a Cost of 12.50 shows as
    ''' "12.50", because Decimal keeps its scale.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted() As String
        Get
            Dim ViewText As String = ""
            If UserGetFormattedValue("Cost", ViewText) = False Then
                ViewText = String.Format("{0}", Cost)
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' In design mode a fixed 1 is returned so a designer can render sample data without a model.
    ''' At run time a missing ItemModel reads as 0, which the SEARCH rule in Cost_Visible then
    ''' treats as empty.
    ''' </summary>
    <VSEditor("", "Cost")>
    Public Property Cost() As Decimal
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            Else
                Return If(ItemModel Is Nothing, 0, ItemModel.Cost)
            End If
        End Get
        Set(value As Decimal)
            ' With no ItemModel the assignment is dropped silently and no notification fires.
            ' Decimal setters accept any value, including 0 and negatives.
            If ItemModel IsNot Nothing Then
                Dim PreviousValue = ItemModel.Cost
                ' ChangePropertyValue decides whether the value changed, and the notifications
                ' below are raised only when it returns True.
                Dim bChange = ChangePropertyValue(Of Decimal)(ItemModel.Cost, value, "Cost")
                If bChange Then
                    RaisePropertyChanged("Cost")
                    ' Cost_Formatted is derived from Cost, so it must be announced too, or a bound
                    ' formatted display would keep showing the old text. Label, visibility and
                    ' tooltip are not re-announced.
                    RaisePropertyChanged("Cost_Formatted")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' A user hook can replace the caption. Otherwise the language table is queried with the field
    ''' name as key and the readable caption "Cost" as the second argument.
    ''' </summary>
    Public ReadOnly Property Cost_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("Cost", ViewText) = False Then
                ViewText = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return ViewText
        End Get
    End Property

    ''' <summary>
    ''' The two OVERRIDE results win outright, USE_DEFAULT applies the built-in rule, and any other
    ''' enum value hides the field.
    ''' </summary>
    Public ReadOnly Property Cost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' Nothing for a Decimal is 0, so in SEARCH mode the field shows only when
                        ' Cost is non-zero: 0 hides it, 3.75 shows it. In every other view mode it
                        ' is shown.
                        Return Not Cost = Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Only the user-defined tooltip is used, and an empty result stays empty. This differs from
    ''' the pupil-name and sibling-discount tooltips, which fall back to the language table.
    ''' </summary>
    Public ReadOnly Property Cost_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("Cost")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = ""
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' Same hook-then-culture formatting as Cost with no specifier, so Discount prints at the scale
    ''' it holds: 10 shows as "10" and 10.000 as "10.000".
    ''' </summary>
    Public ReadOnly Property Discount_Formatted() As String
        Get
            Dim ViewText As String = ""
            If UserGetFormattedValue("Discount", ViewText) = False Then
                ViewText = String.Format("{0}", Discount)
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' Reads 1 in design mode and 0 when no ItemModel is attached, so an unbound row looks like a
    ''' zero discount.
    ''' </summary>
    <VSEditor("", "Discount")>
    Public Property Discount() As Decimal
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            Else
                Return If(ItemModel Is Nothing, 0, ItemModel.Discount)
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue = ItemModel.Discount
                ' Discount_Formatted is raised alongside Discount because its text is computed
                ' from Discount on each read.
                Dim bChange = ChangePropertyValue(Of Decimal)(ItemModel.Discount, value, "Discount")
                If bChange Then
                    RaisePropertyChanged("Discount")
                    RaisePropertyChanged("Discount_Formatted")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The default caption "Discount" is the same text DiscountDsc_Label uses, so the two fields
    ''' share a caption unless the hook or the language table separates them.
    ''' </summary>
    Public ReadOnly Property Discount_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("Discount", ViewText) = False Then
                ViewText = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property Discount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' In SEARCH mode a zero Discount counts as not entered and is hidden.
                        Return Not Discount = Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Whatever UserDefinedToolTip returns is passed through, empty included.
    ''' </summary>
    Public ReadOnly Property Discount_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("Discount")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = ""
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' The hook runs first; otherwise the plain current-culture form is used, e.g. -5.25 shows as
    ''' "-5.25" under an English culture.
    ''' </summary>
    Public ReadOnly Property DiscountCodeAmt_Formatted() As String
        Get
            Dim ViewText As String = ""
            If UserGetFormattedValue("DiscountCodeAmt", ViewText) = False Then
                ViewText = String.Format("{0}", DiscountCodeAmt)
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' An unbound row reads 0, the same as a genuine zero amount, so a caller cannot tell the two
    ''' apart from this property alone.
    ''' </summary>
    <VSEditor("", "DiscountCodeAmt")>
    Public Property DiscountCodeAmt() As Decimal
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            Else
                Return If(ItemModel Is Nothing, 0, ItemModel.DiscountCodeAmt)
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue = ItemModel.DiscountCodeAmt
                ' Nothing is raised unless ChangePropertyValue reports a change, so bindings see
                ' no events for an assignment it rejects.
                Dim bChange = ChangePropertyValue(Of Decimal)(ItemModel.DiscountCodeAmt, value, "DiscountCodeAmt")
                If bChange Then
                    RaisePropertyChanged("DiscountCodeAmt")
                    RaisePropertyChanged("DiscountCodeAmt_Formatted")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeAmt_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("DiscountCodeAmt", ViewText) = False Then
                ' The key "DiscountCodeAmt" and the caption "Discount Code Amt" are literals,
                ' separate from the property name, so renaming the property does not change the
                ' lookup.
                ViewText = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' Zero hides the field in SEARCH mode; any other amount, positive or
                        ' negative, shows it.
                        Return Not DiscountCodeAmt = Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DiscountCodeAmt_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("DiscountCodeAmt")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = ""
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 255 sits only on the editor attribute. The setter does not check length, so text
    ''' set from code reaches ItemModel whatever its length.
    ''' </summary>
    <VSEditor("", "DiscountCodeDsc", MaxLength:=255)>
    Public Property DiscountCodeDsc() As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(DiscountCodeDsc Value)"
            Else
                ' With no ItemModel the getter returns Nothing rather than an empty string, and
                ' the visibility rule treats both the same.
                Return If(ItemModel Is Nothing, Nothing, ItemModel.DiscountCodeDsc)
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored outright, so this value cannot be cleared to Nothing
            ' through the view model. An empty string passes through normally.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim PreviousValue = ItemModel.DiscountCodeDsc
                    Dim bChange = ChangePropertyValue(Of String)(ItemModel.DiscountCodeDsc, value, "DiscountCodeDsc")
                    If bChange Then
                        ' String fields have no formatted companion, so only the value itself is
                        ' announced.
                        RaisePropertyChanged("DiscountCodeDsc")
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeDsc_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("DiscountCodeDsc", ViewText) = False Then
                ' The caption drops the Dsc suffix and defaults to "Discount Code".
                ViewText = XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property DiscountCodeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' Visual Basic string equality treats Nothing as equal to "". In SEARCH
                        ' mode the field is therefore hidden both when the model is missing and
                        ' when the text is empty.
                        Return Not DiscountCodeDsc = ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DiscountCodeDsc_ToolTip() As String
        Get
            ' The user-defined tooltip is used, with no language-table fallback for this field.
            Dim ViewText As String = Me.UserDefinedToolTip("DiscountCodeDsc")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = ""
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' Declared with the same MaxLength 255 as DiscountCodeDsc. Again the setter does not enforce
    ''' it.
    ''' </summary>
    <VSEditor("", "DiscountDsc", MaxLength:=255)>
    Public Property DiscountDsc() As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(DiscountDsc Value)"
            Else
                Return If(ItemModel Is Nothing, Nothing, ItemModel.DiscountDsc)
            End If
        End Get
        Set(value As String)
            ' A Nothing value leaves the model and the bindings untouched; "" is written and
            ' announced if ChangePropertyValue reports a change.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim PreviousValue = ItemModel.DiscountDsc
                    Dim bChange = ChangePropertyValue(Of String)(ItemModel.DiscountDsc, value, "DiscountDsc")
                    If bChange Then
                        RaisePropertyChanged("DiscountDsc")
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountDsc_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("DiscountDsc", ViewText) = False Then
                ' The default caption is "Discount", the same text as the Discount field's label.
                ViewText = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' Hidden in SEARCH mode when the text is Nothing or empty; any non-empty
                        ' text, even a single space, shows it.
                        Return Not DiscountDsc = ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DiscountDsc_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("DiscountDsc")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = ""
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' When the hook declines, GoodsValue is the only field here that uses the "c" currency
    ''' specifier. That adds the current culture's currency symbol, grouping and standard decimal
    ''' places: 1234.5 becomes "$1,234.50" under en-US.
    ''' </summary>
    Public ReadOnly Property GoodsValue_Formatted() As String
        Get
            Dim ViewText As String = ""
            If UserGetFormattedValue("GoodsValue", ViewText) = False Then
                ViewText = String.Format("{0:c}", GoodsValue)
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' Like the other decimals, design mode yields 1, so the designer shows one currency unit.
    ''' </summary>
    <VSEditor("", "GoodsValue")>
    Public Property GoodsValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            Else
                Return If(ItemModel Is Nothing, 0, ItemModel.GoodsValue)
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue = ItemModel.GoodsValue
                ' A change here also raises GoodsValue_Formatted, because the currency text is
                ' rebuilt from GoodsValue on each read.
                Dim bChange = ChangePropertyValue(Of Decimal)(ItemModel.GoodsValue, value, "GoodsValue")
                If bChange Then
                    RaisePropertyChanged("GoodsValue")
                    RaisePropertyChanged("GoodsValue_Formatted")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property GoodsValue_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("GoodsValue", ViewText) = False Then
                ' The caption is spaced as "Goods Value" while the key stays "GoodsValue".
                ViewText = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' Under SEARCH a GoodsValue of 0 hides the field; 0.01 is enough to show
                        ' it.
                        Return Not GoodsValue = Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property GoodsValue_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("GoodsValue")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = ""
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' Plain current-culture formatting with no specifier, e.g. 2.5 shows as "2.5".
    ''' </summary>
    Public ReadOnly Property MultiDiscount_Formatted() As String
        Get
            Dim ViewText As String = ""
            If UserGetFormattedValue("MultiDiscount", ViewText) = False Then
                ViewText = String.Format("{0}", MultiDiscount)
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' Reads 0 when no ItemModel is attached and 1 in design mode.
    ''' </summary>
    <VSEditor("", "MultiDiscount")>
    Public Property MultiDiscount() As Decimal
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            Else
                Return If(ItemModel Is Nothing, 0, ItemModel.MultiDiscount)
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue = ItemModel.MultiDiscount
                ' Notifications for MultiDiscount and its formatted text fire together, and only
                ' on a reported change.
                Dim bChange = ChangePropertyValue(Of Decimal)(ItemModel.MultiDiscount, value, "MultiDiscount")
                If bChange Then
                    RaisePropertyChanged("MultiDiscount")
                    RaisePropertyChanged("MultiDiscount_Formatted")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property MultiDiscount_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("MultiDiscount", ViewText) = False Then
                ' The default caption is "Multi Discount".
                ViewText = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property MultiDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' Zero counts as empty under SEARCH and hides the field.
                        Return Not MultiDiscount = Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property MultiDiscount_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("MultiDiscount")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = ""
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' MaxLength is 256 here, one more than the 255 on the discount descriptions. It is again
    ''' carried only by the attribute.
    ''' </summary>
    <VSEditor("", "Narrative", MaxLength:=256)>
    Public Property Narrative() As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(Narrative Value)"
            Else
                ' An unbound row returns Nothing.
                Return If(ItemModel Is Nothing, Nothing, ItemModel.Narrative)
            End If
        End Get
        Set(value As String)
            ' Nothing assignments are discarded before ItemModel is even checked, so clearing must
            ' be done with "".
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim PreviousValue = ItemModel.Narrative
                    Dim bChange = ChangePropertyValue(Of String)(ItemModel.Narrative, value, "Narrative")
                    If bChange Then
                        RaisePropertyChanged("Narrative")
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Narrative_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("Narrative", ViewText) = False Then
                ' The key and the default caption are both "Narrative".
                ViewText = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property Narrative_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' Hidden in SEARCH mode for Nothing or empty text.
                        Return Not Narrative = ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Narrative_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("Narrative")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = ""
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 30 is declared on the attribute only.
    ''' </summary>
    <VSEditor("", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName() As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(PupilFirstName Value)"
            Else
                Return If(ItemModel Is Nothing, Nothing, ItemModel.PupilFirstName)
            End If
        End Get
        Set(value As String)
            ' As with every string field, Nothing is never written to the model through this
            ' setter.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim PreviousValue = ItemModel.PupilFirstName
                    Dim bChange = ChangePropertyValue(Of String)(ItemModel.PupilFirstName, value, "PupilFirstName")
                    If bChange Then
                        RaisePropertyChanged("PupilFirstName")
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("PupilFirstName", ViewText) = False Then
                ' The default caption is "Pupil First Name".
                ViewText = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' An empty or missing first name hides the field in SEARCH mode.
                        Return Not PupilFirstName = ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' One of the three tooltips with a second source. When the user-defined tooltip is empty, the
    ''' language entry keyed "PupilFirstName_ToolTip" is looked up with an empty second argument.
    ''' </summary>
    Public ReadOnly Property PupilFirstName_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("PupilFirstName")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = XperiosLanguage.GetLanguageString("PupilFirstName_ToolTip", "")
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' Same MaxLength 30 and Nothing-ignoring setter as PupilFirstName.
    ''' </summary>
    <VSEditor("", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName() As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(PupilLastName Value)"
            Else
                Return If(ItemModel Is Nothing, Nothing, ItemModel.PupilLastName)
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing leaves the current last name in place and raises nothing.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim PreviousValue = ItemModel.PupilLastName
                    Dim bChange = ChangePropertyValue(Of String)(ItemModel.PupilLastName, value, "PupilLastName")
                    If bChange Then
                        RaisePropertyChanged("PupilLastName")
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("PupilLastName", ViewText) = False Then
                ' The default caption is "Pupil Last Name".
                ViewText = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' Nothing and "" both hide the field in SEARCH mode.
                        Return Not PupilLastName = ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the "PupilLastName_ToolTip" language entry when no user-defined tooltip is
    ''' set.
    ''' </summary>
    Public ReadOnly Property PupilLastName_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("PupilLastName")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = XperiosLanguage.GetLanguageString("PupilLastName_ToolTip", "")
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' Without a hook result the amount is shown as-is in the current culture, e.g. 100 as "100".
    ''' </summary>
    Public ReadOnly Property RemissionAmt_Formatted() As String
        Get
            Dim ViewText As String = ""
            If UserGetFormattedValue("RemissionAmt", ViewText) = False Then
                ViewText = String.Format("{0}", RemissionAmt)
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 for an unbound row and 1 in design mode.
    ''' </summary>
    <VSEditor("", "RemissionAmt")>
    Public Property RemissionAmt() As Decimal
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            Else
                Return If(ItemModel Is Nothing, 0, ItemModel.RemissionAmt)
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue = ItemModel.RemissionAmt
                ' Both RemissionAmt and RemissionAmt_Formatted are announced after a reported
                ' change.
                Dim bChange = ChangePropertyValue(Of Decimal)(ItemModel.RemissionAmt, value, "RemissionAmt")
                If bChange Then
                    RaisePropertyChanged("RemissionAmt")
                    RaisePropertyChanged("RemissionAmt_Formatted")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property RemissionAmt_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("RemissionAmt", ViewText) = False Then
                ' The default caption keeps the abbreviation: "Remission Amt".
                ViewText = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property RemissionAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' Zero hides the field under SEARCH; a non-zero remission shows it.
                        Return Not RemissionAmt = Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property RemissionAmt_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("RemissionAmt")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = ""
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 50 is declared, but the setter still performs no length check.
    ''' </summary>
    <VSEditor("", "RemissionDsc", MaxLength:=50)>
    Public Property RemissionDsc() As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(RemissionDsc Value)"
            Else
                Return If(ItemModel Is Nothing, Nothing, ItemModel.RemissionDsc)
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored; an empty string is a real value and goes through
            ' ChangePropertyValue.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim PreviousValue = ItemModel.RemissionDsc
                    Dim bChange = ChangePropertyValue(Of String)(ItemModel.RemissionDsc, value, "RemissionDsc")
                    If bChange Then
                        RaisePropertyChanged("RemissionDsc")
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property RemissionDsc_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("RemissionDsc", ViewText) = False Then
                ' The default caption is "Remission".
                ViewText = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property RemissionDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' Hidden in SEARCH mode when missing or empty.
                        Return Not RemissionDsc = ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property RemissionDsc_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("RemissionDsc")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = ""
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' Current-culture text of SiblingDiscount unless the hook supplies a value.
    ''' </summary>
    Public ReadOnly Property SiblingDiscount_Formatted() As String
        Get
            Dim ViewText As String = ""
            If UserGetFormattedValue("SiblingDiscount", ViewText) = False Then
                ViewText = String.Format("{0}", SiblingDiscount)
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' A missing ItemModel yields 0.
    ''' </summary>
    <VSEditor("", "SiblingDiscount")>
    Public Property SiblingDiscount() As Decimal
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            Else
                Return If(ItemModel Is Nothing, 0, ItemModel.SiblingDiscount)
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue = ItemModel.SiblingDiscount
                ' The formatted companion is refreshed with the value so both stay in step on
                ' screen.
                Dim bChange = ChangePropertyValue(Of Decimal)(ItemModel.SiblingDiscount, value, "SiblingDiscount")
                If bChange Then
                    RaisePropertyChanged("SiblingDiscount")
                    RaisePropertyChanged("SiblingDiscount_Formatted")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property SiblingDiscount_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("SiblingDiscount", ViewText) = False Then
                ' The default caption is "Sibling Discount".
                ViewText = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property SiblingDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' A zero sibling discount hides the field in SEARCH mode.
                        Return Not SiblingDiscount = Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the language entry keyed "SiblingDiscount_ToolTip" when no user-defined
    ''' tooltip exists, the only numeric field here to do so.
    ''' </summary>
    Public ReadOnly Property SiblingDiscount_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("SiblingDiscount")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "")
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' The hook comes first, then plain current-culture formatting of SubsidyAmt.
    ''' </summary>
    Public ReadOnly Property SubsidyAmt_Formatted() As String
        Get
            Dim ViewText As String = ""
            If UserGetFormattedValue("SubsidyAmt", ViewText) = False Then
                ViewText = String.Format("{0}", SubsidyAmt)
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' An unbound row reads 0, and design mode reads 1.
    ''' </summary>
    <VSEditor("", "SubsidyAmt")>
    Public Property SubsidyAmt() As Decimal
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            Else
                Return If(ItemModel Is Nothing, 0, ItemModel.SubsidyAmt)
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue = ItemModel.SubsidyAmt
                ' The value and formatted-text notifications are raised only after a reported
                ' change.
                Dim bChange = ChangePropertyValue(Of Decimal)(ItemModel.SubsidyAmt, value, "SubsidyAmt")
                If bChange Then
                    RaisePropertyChanged("SubsidyAmt")
                    RaisePropertyChanged("SubsidyAmt_Formatted")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property SubsidyAmt_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("SubsidyAmt", ViewText) = False Then
                ' The default caption is "Subsidy Amt".
                ViewText = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property SubsidyAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' Zero is treated as not entered in SEARCH mode.
                        Return Not SubsidyAmt = Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SubsidyAmt_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("SubsidyAmt")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = ""
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 50, matching RemissionDsc and again carried only by the attribute.
    ''' </summary>
    <VSEditor("", "SubsidyDsc", MaxLength:=50)>
    Public Property SubsidyDsc() As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(SubsidyDsc Value)"
            Else
                Return If(ItemModel Is Nothing, Nothing, ItemModel.SubsidyDsc)
            End If
        End Get
        Set(value As String)
            ' A Nothing value never reaches ItemModel.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim PreviousValue = ItemModel.SubsidyDsc
                    Dim bChange = ChangePropertyValue(Of String)(ItemModel.SubsidyDsc, value, "SubsidyDsc")
                    If bChange Then
                        RaisePropertyChanged("SubsidyDsc")
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property SubsidyDsc_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("SubsidyDsc", ViewText) = False Then
                ' The default caption is "Subsidy".
                ViewText = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property SubsidyDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' Empty or missing text hides the field in SEARCH mode.
                        Return Not SubsidyDsc = ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SubsidyDsc_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("SubsidyDsc")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = ""
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other formatted fields, this passes CurrentUICulture explicitly, so the month
    ''' abbreviation follows the UI language rather than the formatting culture. The pattern gives a
    ''' two-digit day, the abbreviated month name and a two-digit year joined by hyphens.
    ''' </summary>
    Public ReadOnly Property TransDate_Formatted() As String
        Get
            Dim ViewText As String = ""
            If UserGetFormattedValue("TransDate", ViewText) = False Then
                ViewText = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' The design-time string is converted to a Date implicitly by Visual Basic, which parses it
    ''' using the current culture.
    ''' </summary>
    <VSEditor("", "TransDate")>
    Public Property TransDate() As Date
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "01-Jan-2000"
            Else
                ' With no ItemModel, Nothing converts to the default Date, DateTime.MinValue,
                ' rather than to a null.
                Return If(ItemModel Is Nothing, Nothing, ItemModel.TransDate)
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue = ItemModel.TransDate
                Dim bChange = ChangePropertyValue(Of Date)(ItemModel.TransDate, value, "TransDate")
                If bChange Then
                    RaisePropertyChanged("TransDate")
                    ' TransDate_Formatted must be raised with the value, or a bound date label
                    ' would keep the old formatted text.
                    RaisePropertyChanged("TransDate_Formatted")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TransDate_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("TransDate", ViewText) = False Then
                ' The default caption is "Trans Date".
                ViewText = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property TransDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' Nothing for Date is DateTime.MinValue, so in SEARCH mode an unbound row
                        ' or an unset date hides the field and any real date shows it.
                        Return Not TransDate = Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TransDate_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("TransDate")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = ""
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' A Guid key with no formatted companion. An unbound row yields the Guid default value.
    ''' </summary>
    <VSEditor("", "TransID")>
    Public Property TransID() As Guid
        Get
            If Bootstrapper.IsDesignMode() Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(ItemModel Is Nothing, Nothing, ItemModel.TransID)
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue = ItemModel.TransID
                ' Only TransID itself is announced, since nothing else here is derived from it.
                Dim bChange = ChangePropertyValue(Of Guid)(ItemModel.TransID, value, "TransID")
                If bChange Then
                    RaisePropertyChanged("TransID")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TransID_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("TransID", ViewText) = False Then
                ' The default caption is "Trans ID".
                ViewText = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property TransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    ' Both branches yield True, so under USE_DEFAULT this key is visible even in
                    ' SEARCH mode, unlike the fields that hide an empty value there.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH, True, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns only the user-defined tooltip.
    ''' </summary>
    Public ReadOnly Property TransID_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("TransID")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = ""
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' Second Guid key, with the same read and write pattern as TransID.
    ''' </summary>
    <VSEditor("", "TransLineID")>
    Public Property TransLineID() As Guid
        Get
            If Bootstrapper.IsDesignMode() Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(ItemModel Is Nothing, Nothing, ItemModel.TransLineID)
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue = ItemModel.TransLineID
                ' A change raises only TransLineID.
                Dim bChange = ChangePropertyValue(Of Guid)(ItemModel.TransLineID, value, "TransLineID")
                If bChange Then
                    RaisePropertyChanged("TransLineID")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TransLineID_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("TransLineID", ViewText) = False Then
                ' The default caption is "Trans Line ID".
                ViewText = XperiosLanguage.GetLanguageString("TransLineID", "Trans Line ID")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property TransLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    ' As with TransID, the default rule shows the field in every view mode.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH, True, True)
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TransLineID_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("TransLineID")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = ""
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' An Integer field without a formatted companion, so any display text comes from the binding
    ''' itself.
    ''' </summary>
    <VSEditor("", "TransType")>
    Public Property TransType() As Integer
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            Else
                ' Nothing converts to 0 for Integer, so an unbound row reads as TransType 0.
                Return If(ItemModel Is Nothing, Nothing, ItemModel.TransType)
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue = ItemModel.TransType
                ' Only TransType is raised after a reported change.
                Dim bChange = ChangePropertyValue(Of Integer)(ItemModel.TransType, value, "TransType")
                If bChange Then
                    RaisePropertyChanged("TransType")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TransType_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("TransType", ViewText) = False Then
                ' The default caption is "Trans Type".
                ViewText = XperiosLanguage.GetLanguageString("TransType", "Trans Type")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property TransType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransType")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' In SEARCH mode a TransType of 0 counts as empty and hides the field.
                        Return Not TransType = Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TransType_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("TransType")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = ""
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 30 on the attribute; the setter ignores Nothing and does not check length.
    ''' </summary>
    <VSEditor("", "VATCodeDsc", MaxLength:=30)>
    Public Property VATCodeDsc() As String
        Get
            If Bootstrapper.IsDesignMode() Then
                Return "(VATCodeDsc Value)"
            Else
                Return If(ItemModel Is Nothing, Nothing, ItemModel.VATCodeDsc)
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim PreviousValue = ItemModel.VATCodeDsc
                    Dim bChange = ChangePropertyValue(Of String)(ItemModel.VATCodeDsc, value, "VATCodeDsc")
                    If bChange Then
                        RaisePropertyChanged("VATCodeDsc")
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property VATCodeDsc_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("VATCodeDsc", ViewText) = False Then
                ' The default caption is "VATCode" with no space, and the Dsc suffix is dropped.
                ViewText = XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property VATCodeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' Hidden under SEARCH when Nothing or empty.
                        Return Not VATCodeDsc = ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VATCodeDsc_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("VATCodeDsc")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = ""
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' VATRate is a Single, so the fallback prints its shortest general form: a rate of 0.2 shows
    ''' as "0.2".
    ''' </summary>
    Public ReadOnly Property VATRate_Formatted() As String
        Get
            Dim ViewText As String = ""
            If UserGetFormattedValue("VATRate", ViewText) = False Then
                ViewText = String.Format("{0}", VATRate)
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' The only Single field. An unbound row reads 0, because Nothing converts to 0 for Single.
    ''' </summary>
    <VSEditor("", "VATRate")>
    Public Property VATRate() As Single
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            Else
                Return If(ItemModel Is Nothing, Nothing, ItemModel.VATRate)
            End If
        End Get
        Set(value As Single)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue = ItemModel.VATRate
                ' ChangePropertyValue is instantiated for Single here, so the change test is on
                ' the floating-point value.
                Dim bChange = ChangePropertyValue(Of Single)(ItemModel.VATRate, value, "VATRate")
                If bChange Then
                    RaisePropertyChanged("VATRate")
                    RaisePropertyChanged("VATRate_Formatted")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property VATRate_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("VATRate", ViewText) = False Then
                ' The key and the default caption are both "VATRate", with no added space.
                ViewText = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property VATRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' A zero rate hides the field in SEARCH mode, even when zero is a
                        ' meaningful rate.
                        Return Not VATRate = Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VATRate_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("VATRate")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = ""
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' Plain current-culture formatting of the VAT amount unless the hook supplies text.
    ''' </summary>
    Public ReadOnly Property VATValue_Formatted() As String
        Get
            Dim ViewText As String = ""
            If UserGetFormattedValue("VATValue", ViewText) = False Then
                ViewText = String.Format("{0}", VATValue)
            End If
            Return ViewText
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 without an ItemModel and 1 in design mode.
    ''' </summary>
    <VSEditor("", "VATValue")>
    Public Property VATValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            Else
                Return If(ItemModel Is Nothing, 0, ItemModel.VATValue)
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim PreviousValue = ItemModel.VATValue
                ' The value and its formatted companion are announced together after a reported
                ' change.
                Dim bChange = ChangePropertyValue(Of Decimal)(ItemModel.VATValue, value, "VATValue")
                If bChange Then
                    RaisePropertyChanged("VATValue")
                    RaisePropertyChanged("VATValue_Formatted")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property VATValue_Label() As String
        Get
            Dim ViewText As String = ""
            If UserGetLabelDsc("VATValue", ViewText) = False Then
                ' The key and the default caption are both "VATValue".
                ViewText = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return ViewText
        End Get
    End Property

    Public ReadOnly Property VATValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_INVISIBLE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.OVERRIDE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFAULT
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SEARCH Then
                        ' Under SEARCH a zero VAT amount hides the field; any non-zero amount
                        ' shows it.
                        Return Not VATValue = Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns only the user-defined tooltip, empty included.
    ''' </summary>
    Public ReadOnly Property VATValue_ToolTip() As String
        Get
            Dim ViewText As String = Me.UserDefinedToolTip("VATValue")
            'Check if there is not a parmanent change to the tooltip
            If ViewText = "" Then
                ViewText = ""
            End If
            Return ViewText
        End Get
    End Property
End Class
