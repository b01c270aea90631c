' Exposes the columns of an application-line record to a bound view as view-model properties. Each
' value property reads and writes the ItemModel field of the same name. Most columns come as a
' group. The value property's getter returns a design-time placeholder, the model value, or a type
' default when no model is attached. Its setter writes through ChangePropertyValue, then flags the
' model, the parent collection (when attached) and this view model as modified, and reports the
' old value through PropertyModified. Companion _Label, _Visible and _ToolTip properties, plus
' _Formatted or _IsChecked where the type calls for them, first ask a per-column user hook keyed
' by the column name. Only labels, visibility and formatted text have a built-in fallback.
Imports Tortenix.Core
Imports Tortenix.Core.Managers
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.Managers
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

#Region "Constructor"

#Region "Terminate"

#End Region

#End Region

#Region "Properties"

#Region "Generic"

    ''' <summary>
    ''' Tooltip text comes only from UserDefinedToolTip for the column key, with no language-table
    ''' fallback as labels have.
    ''' </summary>
    Public ReadOnly Property Disability7_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Disability7")
            ' In Visual Basic, comparing a string with "" with = is also True when the string is
            ' Nothing, so this branch turns a Nothing tooltip into an empty string before it
            ' reaches the binding.
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The attribute pairs this property with the Disability8 column of tblApplicationLine. The
    ''' other value properties below carry the same kind of tag, with a MaxLength argument on the
    ''' string columns.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Disability8")>
    Public Property Disability8 As Guid?
        Get
            Dim result As Guid?
            ' The designer has no loaded model, so it gets a fixed placeholder Guid instead of
            ' touching ItemModel.
            If Bootstrapper.IsDesignMode Then
                result = New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ElseIf ItemModel IsNot Nothing Then
                ' The HasValue test passes the model's nullable through unchanged. A model without
                ' a value and a missing model both yield Nothing.
                If ItemModel.Disability8.HasValue Then
                    result = ItemModel.Disability8
                Else
                    result = Nothing
                End If
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' With no model attached the assignment is dropped silently, with no notification and
            ' no modified flag.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Disability8
                ' Change notifications fire only when ChangePropertyValue reports True.
                ' Disability8_Visible is refreshed too, because its Auto rule depends on whether a
                ' Guid is present.
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.Disability8, value, "Disability8") Then
                    RaisePropertyChanged("Disability8")
                    RaisePropertyChanged("Disability8_Visible")
                End If
                ' These flags and the PropertyModified call run even when ChangePropertyValue
                ' returned False, so assigning the current value still marks the line and its
                ' collection as modified.
                ItemModel.MarkAsModified()
                ' ParentCollection is touched only while Attached is True, so a detached line
                ' changes only its own state.
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified receives the value captured before ChangePropertyValue ran, so
                ' listeners see both the old and the new value.
                PropertyModified(Of Guid?)("Disability8", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Disability8_Label As String
        Get
            Dim result As String = ""
            ' UserGetLabelDsc gets the first chance to supply the caption. Result keeps whatever
            ' the hook left there only when the hook returns True.
            If Not Me.UserGetLabelDsc("Disability8", result) Then
                ' Fallback: the language table is looked up by the column key, and "Disability 8"
                ' is the default text passed with it.
                result = XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A checkbox view of whether Disability8 is set. Its getter is derived entirely from HasValue
    ''' and holds no state of its own.
    ''' </summary>
    Public Property Disability8_IsChecked As Boolean
        Get
            Return Disability8.HasValue
        End Get
        Set(value As Boolean)
            ' The old value is read before any clearing, so PropertyModified reports the state the
            ' checkbox had.
            Dim oldValue As Boolean = Disability8.HasValue
            ' Only unchecking acts: it clears Disability8 through its setter, which raises that
            ' property's own notifications and modified flags. Checking while no Guid is set
            ' leaves the value empty, so the getter still returns False.
            If Not value Then
                Disability8 = Nothing
            End If
            ' These notifications fire on every assignment, even when nothing changed, so bound
            ' checkboxes re-read the derived value.
            RaisePropertyChanged("Disability8_IsChecked")
            RaisePropertyChanged("Disability8_Visible")
            PropertyModified(Of Boolean)("Disability8_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Disability8_Visible As Boolean
        Get
            Dim result As Boolean
            ' The user hook decides first. NotVisible and Visible are final, and only Auto falls
            ' through to the rule based on the value.
            Select Case Me.UserCodeCheckVisibility("Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' In View mode an empty field is hidden. In any other mode the field always
                    ' shows so it can be edited.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: in View mode with Disability8 = Nothing, the result is False.
                        ' Once a Guid is assigned, it becomes True.
                        If Not Disability8.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                ' A hook result outside the three known values hides the field.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Disability8_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Disability8")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength here is 10000, far above the 50 and 255 on the other string columns.
    ''' </summary>
    <VSEditor("tblApplicationLine", "DisabilityNote", MaxLength:=10000)>
    Public Property DisabilityNote As String
        Get
            Dim result As String
            ' The design-time text names the column, so a designer can tell bound fields apart.
            If Bootstrapper.IsDesignMode Then
                result = "(DisabilityNote Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.DisabilityNote
            Else
                ' With no model the getter yields Nothing rather than "", and the Visible check
                ' below treats both the same way.
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' A Nothing value is ignored outright, so the note cannot be cleared to Nothing
            ' through this setter. Assigning "" is the only way to blank it.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.DisabilityNote
                If Me.ChangePropertyValue(Of String)(ItemModel.DisabilityNote, value, "DisabilityNote") Then
                    RaisePropertyChanged("DisabilityNote")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of String)("DisabilityNote", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DisabilityNote_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("DisabilityNote", result) Then
                result = XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DisabilityNote_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("DisabilityNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The string = "" comparison is True for both Nothing and empty, so either
                        ' one hides the note in View mode.
                        If DisabilityNote = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DisabilityNote_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DisabilityNote")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Currency text for Discount. The user hook can replace it, and the built-in format is used
    ''' only when the hook returns False.
    ''' </summary>
    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("Discount", result) Then
                ' Without an IFormatProvider, the "c" specifier follows the current thread
                ' culture. For example, under en-US a Discount of 12.5 gives "$12.50".
                result = String.Format("{0:c}", Discount)
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblApplicationLine", "Discount")>
    Public Property Discount As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                ' The designer shows 1 rather than 0, so the Auto visibility rule does not hide
                ' the field at design time.
                result = 1D
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Discount
            Else
                ' A missing model reads as 0. In View mode under the Auto rule, that hides the
                ' field.
                result = 0D
            End If
            Return result
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.Discount
                ' Discount_Formatted is raised together with Discount because its text is computed
                ' from this value on each read.
                If Me.ChangePropertyValue(Of Decimal)(ItemModel.Discount, value, "Discount") Then
                    RaisePropertyChanged("Discount")
                    RaisePropertyChanged("Discount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Decimal)("Discount", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Discount_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Discount", result) Then
                result = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Discount_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An exact comparison with zero. For example, a Discount of 0.00 hides the
                        ' field in View mode, while 0.01 shows it.
                        If Discount = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Discount_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Discount")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same currency formatting as Discount_Formatted, applied to DiscountCodeAmt and overridable
    ''' through the same hook.
    ''' </summary>
    Public ReadOnly Property DiscountCodeAmt_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("DiscountCodeAmt", result) Then
                result = String.Format("{0:c}", DiscountCodeAmt)
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblApplicationLine", "DiscountCodeAmt")>
    Public Property DiscountCodeAmt As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.DiscountCodeAmt
            Else
                result = 0D
            End If
            Return result
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.DiscountCodeAmt
                ' The formatted companion is refreshed on an actual change so displayed currency
                ' text stays in step with the amount.
                If Me.ChangePropertyValue(Of Decimal)(ItemModel.DiscountCodeAmt, value, "DiscountCodeAmt") Then
                    RaisePropertyChanged("DiscountCodeAmt")
                    RaisePropertyChanged("DiscountCodeAmt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Decimal)("DiscountCodeAmt", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("DiscountCodeAmt", result) Then
                result = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a DiscountCodeAmt of exactly 0 hides the field, and any
                        ' other amount, negative ones included, shows it.
                        If DiscountCodeAmt = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DiscountCodeAmt")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A 50-character text column. Its getter and setter follow the same Nothing-skipping pattern
    ''' as DisabilityNote.
    ''' </summary>
    <VSEditor("tblApplicationLine", "DiscountCodeDsc", MaxLength:=50)>
    Public Property DiscountCodeDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(DiscountCodeDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.DiscountCodeDsc
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' As with the other string columns, Nothing is rejected before any flag is set, so
            ' this setter cannot report a modification to a Nothing value.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.DiscountCodeDsc
                If Me.ChangePropertyValue(Of String)(ItemModel.DiscountCodeDsc, value, "DiscountCodeDsc") Then
                    RaisePropertyChanged("DiscountCodeDsc")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of String)("DiscountCodeDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeDsc_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("DiscountCodeDsc", result) Then
                ' The fallback caption is "Discount Code", not a spelled-out form of the key.
                result = XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("DiscountCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Both Nothing and "" count as empty here, so a line without a discount
                        ' code hides this field in View mode.
                        If DiscountCodeDsc = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeDsc_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DiscountCodeDsc")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid column that works like Disability8. It has an _IsChecked companion, and its
    ''' setter also refreshes DiscountCodeID_Visible.
    ''' </summary>
    <VSEditor("tblApplicationLine", "DiscountCodeID")>
    Public Property DiscountCodeID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                ' A fixed placeholder Guid is returned only in design mode. At run time the value
                ' comes from the model or is Nothing.
                result = New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DiscountCodeID.HasValue Then
                    result = ItemModel.DiscountCodeID
                Else
                    result = Nothing
                End If
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As Guid?)
            ' Assigning Nothing is allowed for this Guid column, unlike the string columns, so a
            ' discount code can be cleared here directly.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.DiscountCodeID
                If Me.ChangePropertyValue(Of Guid?)(ItemModel.DiscountCodeID, value, "DiscountCodeID") Then
                    RaisePropertyChanged("DiscountCodeID")
                    RaisePropertyChanged("DiscountCodeID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Guid?)("DiscountCodeID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("DiscountCodeID", result) Then
                result = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unchecking clears DiscountCodeID through its setter. Checking never creates a Guid, so
    ''' IsChecked stays False until an ID is assigned elsewhere.
    ''' </summary>
    Public Property DiscountCodeID_IsChecked As Boolean
        Get
            Return DiscountCodeID.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before clearing, so PropertyModified sees True when an ID was present and
            ' the box is being unchecked.
            Dim oldValue As Boolean = DiscountCodeID.HasValue
            If Not value Then
                DiscountCodeID = Nothing
            End If
            RaisePropertyChanged("DiscountCodeID_IsChecked")
            RaisePropertyChanged("DiscountCodeID_Visible")
            PropertyModified(Of Boolean)("DiscountCodeID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a line with no discount code ID hides this field. In other
                        ' modes it always shows.
                        If Not DiscountCodeID.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DiscountCodeID")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A plain Integer column with no formatted companion. Its setter raises only its own
    ''' notification.
    ''' </summary>
    <VSEditor("tblApplicationLine", "DiscountCodeType")>
    Public Property DiscountCodeType As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                ' The design-time value is 1, so the field is not hidden by the zero check in View
                ' mode.
                result = 1
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.DiscountCodeType
            Else
                result = 0
            End If
            Return result
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.DiscountCodeType
                If Me.ChangePropertyValue(Of Integer)(ItemModel.DiscountCodeType, value, "DiscountCodeType") Then
                    RaisePropertyChanged("DiscountCodeType")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Integer)("DiscountCodeType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeType_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("DiscountCodeType", result) Then
                result = XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("DiscountCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A type of 0, which is also the value with no model attached, hides the
                        ' field in View mode. Every other integer, negatives included, shows it.
                        If DiscountCodeType = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeType_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DiscountCodeType")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' No currency or numeric pattern is applied. "{0}" yields the Single's default ToString text
    ''' for the current culture.
    ''' </summary>
    Public ReadOnly Property DiscountCodeValue_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("DiscountCodeValue", result) Then
                result = String.Format("{0}", DiscountCodeValue)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Stored as Single, so its precision differs from the Decimal amount columns above it.
    ''' </summary>
    <VSEditor("tblApplicationLine", "DiscountCodeValue")>
    Public Property DiscountCodeValue As Single
        Get
            Dim result As Single
            If Bootstrapper.IsDesignMode Then
                result = 1.0F
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.DiscountCodeValue
            Else
                result = 0.0F
            End If
            Return result
        End Get
        Set(value As Single)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Single = ItemModel.DiscountCodeValue
                ' DiscountCodeValue_Formatted is refreshed together with the value because it is
                ' recomputed on each read.
                If Me.ChangePropertyValue(Of Single)(ItemModel.DiscountCodeValue, value, "DiscountCodeValue") Then
                    RaisePropertyChanged("DiscountCodeValue")
                    RaisePropertyChanged("DiscountCodeValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Single)("DiscountCodeValue", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeValue_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("DiscountCodeValue", result) Then
                result = XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeValue_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("DiscountCodeValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An exact floating-point test: only a value equal to zero (negative zero
                        ' included) hides the field, while any tiny nonzero remainder keeps it
                        ' visible.
                        If DiscountCodeValue = 0.0F Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeValue_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DiscountCodeValue")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A 255-character text column with the same Nothing-skipping setter as the other strings.
    ''' </summary>
    <VSEditor("tblApplicationLine", "DiscountDsc", MaxLength:=255)>
    Public Property DiscountDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(DiscountDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.DiscountDsc
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(value As String)
            ' Nothing is dropped before any flag is set. Use "" to blank the description.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.DiscountDsc
                If Me.ChangePropertyValue(Of String)(ItemModel.DiscountDsc, value, "DiscountDsc") Then
                    RaisePropertyChanged("DiscountDsc")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of String)("DiscountDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountDsc_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("DiscountDsc", result) Then
                ' The fallback caption is "Discount", the same default text Discount_Label uses.
                result = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case Me.UserCodeCheckVisibility("DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both hide the description in View mode, matching the
                        ' other string columns.
                        If DiscountDsc = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DiscountDsc")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Date-of-birth text for display. A user hook can supply it, and otherwise the result stays
    ''' empty unless DOB has a value.
    ''' </summary>
    Public ReadOnly Property DOB_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("DOB", result) Then
                ' The HasValue check leaves the result as "" for a missing date instead of
                ' formatting a null.
                If DOB.HasValue Then
                    ' This uses CurrentUICulture, not CurrentCulture, so the abbreviated month
                    ' name follows the UI language: two-digit day, month abbreviation and
                    ' two-digit year, separated by hyphens.
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DOB)
                End If
            End If
            Return result
        End Get
    End Property

#End Region

#End Region

#Region "Methods"
#End Region

End Class
