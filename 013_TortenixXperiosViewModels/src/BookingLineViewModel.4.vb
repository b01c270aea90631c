' Wraps one booking line's stored model (ItemModel) with bindable properties for a view, one
' region per field, each giving the value plus a localised label, a visibility flag, a tooltip
' and, for some fields, formatted text or a checkbox toggle. Reads go to ItemModel, or to fixed
' placeholders when Bootstrapper reports design mode. Writes go through ChangePropertyValue, then
' flag the model, the line and any parent collection as modified, and finally call
' PropertyModified with the old value so triggers can run. Visibility is decided by a user-code
' override first; when none is given, the field's current value decides it.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class BookingLineViewModel

#Region "DelegateType4Qty"
    ''' <summary>
    ''' Returns the user-defined label when UserGetLabelDsc supplies one through its ByRef argument;
    ''' otherwise it falls back to the language table, with the English text as the default when no
    ''' translation exists.
    ''' </summary>
    Public ReadOnly Property DelegateType4Qty_Label As String
        Get
            Dim label As String = ""
            ' A False result means no custom label exists, and whatever UserGetLabelDsc left in
            ' label is replaced.
            If UserGetLabelDsc("DelegateType4Qty", label) = False Then
                label = XperiosLanguage.GetLanguageString("DelegateType4Qty", "Delegate Type 4 Qty")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Three-way decision: an explicit Hide or Show from user code wins; Notspecified defers to the
    ''' view mode and the field's value.
    ''' </summary>
    Public ReadOnly Property DelegateType4Qty_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DelegateType4Qty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In the Default view mode, empty fields are hidden to keep the form compact;
                    ' every other view mode shows the field whatever its value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' Example: with no override in Default mode, a quantity of 0 hides the
                        ' field and 3 shows it. The design-mode placeholder of 1 therefore always
                        ' shows it.
                        If DelegateType4Qty = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled cases, since the Select has no Case Else.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to the DelegateType4Qty column of tblBookingLine; the value
    ''' itself lives only on ItemModel, with no backing field here.
    ''' </summary>
    <VSEditor("tblBookingLine", "DelegateType4Qty")>
    Public Property DelegateType4Qty As Integer
        Get
            ' The designer has no model, so a fixed non-zero value is returned, letting the field
            ' and its visibility render.
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.DelegateType4Qty
            ' For an Integer property, Nothing converts to 0, so a view model without a model
            ' reads as zero and is hidden in Default mode.
            Return Nothing
        End Get
        Set(ByVal Value As Integer)
            ' With no model attached, the setter does nothing at all: no change, no modified flags
            ' and no triggers.
            If Me.ItemModel IsNot Nothing Then
                Dim ExecuteTriggers As Boolean = True
                ' Captured before the change so PropertyModified can receive the previous value
                ' after ItemModel has been updated.
                Dim OldValue = Me.ItemModel.DelegateType4Qty
                ' The model's value is changed only through this call; no other line of the setter
                ' assigns it. Its Boolean result gates only the change notification.
                If Me.ChangePropertyValue(Me.ItemModel.DelegateType4Qty, Value, "DelegateType4Qty") Then
                    Me.RaisePropertyChanged("DelegateType4Qty")
                End If
                ' Runs whether or not ChangePropertyValue reported a change, so assigning the same
                ' value still marks the model, the line and the collection as modified and still
                ' calls PropertyModified.
                Me.ItemModel.MarkAsModified()
                ' Only an attached line has a ParentCollection to flag, which lets the containing
                ' list know it has unsaved edits.
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Modified = True
                ' ExecuteTriggers is always True here; PropertyModified gets the field name and
                ' the old value, and the new value can be read from the property.
                Me.PropertyModified(Of Integer)("DelegateType4Qty", OldValue, ExecuteTriggers)
            End If
        End Set
    End Property

    Public ReadOnly Property DelegateType4Qty_ToolTip As String
        Get
            ' If UserDefinedToolTip returns either "" or Nothing, the test is True, because VB
            ' treats Nothing as equal to "", so the language-table text is used.
            Dim ToolTip As String = UserDefinedToolTip("DelegateType4Qty")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DelegateType4Qty_ToolTip", "Enter Delegate Type 4 Qty")
            Return ToolTip
        End Get
    End Property

#End Region

#Region "Discount"
    ''' <summary>
    ''' Display text for the amount: a user-supplied format from UserGetFormattedValue takes
    ''' precedence over the default currency format.
    ''' </summary>
    Public ReadOnly Property Discount_Formatted() As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Discount", value) = False Then
                ' The "c" specifier uses the current culture. For example, 12.5 becomes "$12.50"
                ' under en-US and "£12.50" under en-GB.
                value = String.Format("{0:c}", Me.Discount)
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Discount_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Discount", label) = False Then
                label = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Discount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' Decimal zero hides the discount in Default mode, so a line with no
                        ' discount shows no empty discount field.
                        If Discount = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblBookingLine", "Discount")>
    Public Property Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1D
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.Discount
            ' Nothing converts to 0D for a Decimal, so with no model the Formatted text is the
            ' currency rendering of zero.
            Return Nothing
        End Get
        Set(ByVal Value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim ExecuteTriggers As Boolean = True
                Dim OldValue = Me.ItemModel.Discount
                If Me.ChangePropertyValue(Me.ItemModel.Discount, Value, "Discount") Then
                    Me.RaisePropertyChanged("Discount")
                    ' Formatted text is derived from Discount, so it is re-announced with it, or
                    ' bound text would keep showing the old amount.
                    Me.RaisePropertyChanged("Discount_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Decimal)("Discount", OldValue, ExecuteTriggers)
            End If
        End Set
    End Property

    Public ReadOnly Property Discount_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Discount")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("Discount_ToolTip", "Enter Discount")
            Return ToolTip
        End Get
    End Property

#End Region

#Region "DiscountCodeAmt"
    Public ReadOnly Property DiscountCodeAmt_Formatted() As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("DiscountCodeAmt", value) = False Then
                ' Same currency rendering as Discount_Formatted; for example, 5 shows as "$5.00"
                ' under en-US.
                value = String.Format("{0:c}", Me.DiscountCodeAmt)
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("DiscountCodeAmt", label) = False Then
                label = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' A discount-code amount of exactly 0 counts as "not used" and hides the
                        ' field in Default mode.
                        If DiscountCodeAmt = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblBookingLine", "DiscountCodeAmt")>
    Public Property DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1D
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.DiscountCodeAmt
            Return Nothing
        End Get
        Set(ByVal Value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim ExecuteTriggers As Boolean = True
                Dim OldValue = Me.ItemModel.DiscountCodeAmt
                If Me.ChangePropertyValue(Me.ItemModel.DiscountCodeAmt, Value, "DiscountCodeAmt") Then
                    Me.RaisePropertyChanged("DiscountCodeAmt")
                    ' Keeps the derived currency text in step with the raw amount for bound views.
                    Me.RaisePropertyChanged("DiscountCodeAmt_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Decimal)("DiscountCodeAmt", OldValue, ExecuteTriggers)
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeAmt_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DiscountCodeAmt")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DiscountCodeAmt_ToolTip", "Enter Discount Code Amt")
            Return ToolTip
        End Get
    End Property

#End Region

#Region "DiscountCodeDsc"

    Public ReadOnly Property DiscountCodeDsc_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("DiscountCodeDsc", label) = False Then
                label = XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property DiscountCodeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' VB string equality treats Nothing as equal to "", so a missing
                        ' description is hidden the same way as a blank one.
                        If DiscountCodeDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblBookingLine", "DiscountCodeDsc", MaxLength:=50)>
    Public Property DiscountCodeDsc As String
        Get
            ' The design-time placeholder is non-empty, so the field is visible in the designer.
            If Bootstrapper.IsDesignMode = True Then Return "(DiscountCodeDsc Value)"
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.DiscountCodeDsc
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' An assignment of Nothing is ignored entirely, so the stored description can be set
            ' to "" but never cleared to Nothing through this property, and no modified flags are
            ' raised.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim ExecuteTriggers As Boolean = True
                    Dim OldValue = Me.ItemModel.DiscountCodeDsc
                    If Me.ChangePropertyValue(Me.ItemModel.DiscountCodeDsc, Value, "DiscountCodeDsc") Then
                        Me.RaisePropertyChanged("DiscountCodeDsc")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached = True Then Me.ParentCollection.Modified = True
                    Modified = True
                    Me.PropertyModified(Of String)("DiscountCodeDsc", OldValue, ExecuteTriggers)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DiscountCodeDsc")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DiscountCodeDsc_ToolTip", "Enter Discount Code")
            Return ToolTip
        End Get
    End Property

#End Region

#Region "DiscountCodeID"

    Public ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("DiscountCodeID", label) = False Then
                label = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return label
        End Get
    End Property

    <VSEditor("tblBookingLine", "DiscountCodeID")>
    Public Property DiscountCodeID As System.Guid?
        Get
            ' The designer gets a fixed Guid so HasValue is True and the field shows as checked
            ' and visible.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                ' Returns the model's value only when it has one; otherwise it falls through to
                ' Nothing, giving an empty Guid? in both paths.
                If Me.ItemModel.DiscountCodeID.HasValue = True Then Return Me.ItemModel.DiscountCodeID
            End If
            Return Nothing
        End Get
        Set(ByVal Value As System.Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim ExecuteTriggers As Boolean = True
                Dim OldValue = Me.ItemModel.DiscountCodeID
                If Me.ChangePropertyValue(Me.ItemModel.DiscountCodeID, Value, "DiscountCodeID") Then
                    Me.RaisePropertyChanged("DiscountCodeID")
                    ' Visibility depends on HasValue, so setting or clearing the ID must also
                    ' refresh DiscountCodeID_Visible.
                    Me.RaisePropertyChanged("DiscountCodeID_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of System.Guid?)("DiscountCodeID", OldValue, ExecuteTriggers)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Checkbox view of the nullable ID: checked means an ID is present. Unchecking clears the ID;
    ''' checking does not create one, so the box reads unchecked again until an ID is assigned
    ''' elsewhere.
    ''' </summary>
    Public Property DiscountCodeID_IsChecked As Boolean
        Get
            Return Me.DiscountCodeID.HasValue
        End Get
        Set(value As Boolean)
            ' Records the checked state before any change, for PropertyModified.
            Dim OldValue = Me.DiscountCodeID.HasValue
            If value = False Then
                ' Goes through the DiscountCodeID setter, so the model change, the modified flags
                ' and the field's own triggers all run before the checkbox notifications below.
                Me.DiscountCodeID = Nothing
            End If
            Me.RaisePropertyChanged("DiscountCodeID_IsChecked")
            Me.RaisePropertyChanged("DiscountCodeID_Visible")
            ' Triggers for the checkbox itself fire even when nothing changed, for example when
            ' the box is unchecked while already empty.
            Me.PropertyModified(Of Boolean)("DiscountCodeID_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' Mirrors the checkbox: in Default mode the ID field is shown only while
                        ' an ID is set.
                        If Me.DiscountCodeID.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DiscountCodeID")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DiscountCodeID_ToolTip", "Enter Discount Code ID")
            Return ToolTip
        End Get
    End Property

#End Region

#Region "DiscountCodeType"
    Public ReadOnly Property DiscountCodeType_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("DiscountCodeType", label) = False Then
                label = XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property DiscountCodeType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' A type of 0 is treated as no discount-code type and hides the field in
                        ' Default mode.
                        If DiscountCodeType = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblBookingLine", "DiscountCodeType")>
    Public Property DiscountCodeType As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.DiscountCodeType
            Return Nothing
        End Get
        Set(ByVal Value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim ExecuteTriggers As Boolean = True
                Dim OldValue = Me.ItemModel.DiscountCodeType
                If Me.ChangePropertyValue(Me.ItemModel.DiscountCodeType, Value, "DiscountCodeType") Then
                    Me.RaisePropertyChanged("DiscountCodeType")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Integer)("DiscountCodeType", OldValue, ExecuteTriggers)
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeType_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DiscountCodeType")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DiscountCodeType_ToolTip", "Enter Discount Code Type")
            Return ToolTip
        End Get
    End Property

#End Region

#Region "DiscountCodeValue"
    Public ReadOnly Property DiscountCodeValue_Formatted() As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("DiscountCodeValue", value) = False Then
                ' Plain "{0}" formatting, not currency, because this is a Single; for example,
                ' 12.5 renders as "12.5" under en-US.
                value = String.Format("{0}", Me.DiscountCodeValue)
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property DiscountCodeValue_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("DiscountCodeValue", label) = False Then
                label = XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property DiscountCodeValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' An exact comparison with zero; any non-zero Single, however small, makes
                        ' the field visible in Default mode.
                        If DiscountCodeValue = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblBookingLine", "DiscountCodeValue")>
    Public Property DiscountCodeValue As Single
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1.0F
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.DiscountCodeValue
            ' Nothing converts to 0 for a Single, so with no model this field reads as zero and is
            ' hidden in Default mode.
            Return Nothing
        End Get
        Set(ByVal Value As Single)
            If Me.ItemModel IsNot Nothing Then
                Dim ExecuteTriggers As Boolean = True
                Dim OldValue = Me.ItemModel.DiscountCodeValue
                If Me.ChangePropertyValue(Me.ItemModel.DiscountCodeValue, Value, "DiscountCodeValue") Then
                    Me.RaisePropertyChanged("DiscountCodeValue")
                    ' The Formatted text is derived from the value, so it is notified together
                    ' with it.
                    Me.RaisePropertyChanged("DiscountCodeValue_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Single)("DiscountCodeValue", OldValue, ExecuteTriggers)
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeValue_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DiscountCodeValue")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DiscountCodeValue_ToolTip", "Enter Discount Code Value")
            Return ToolTip
        End Get
    End Property

#End Region

#Region "DiscountDsc"

    Public ReadOnly Property DiscountDsc_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("DiscountDsc", label) = False Then
                label = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' Nothing and "" both hide the description in Default mode because of VB
                        ' string equality.
                        If DiscountDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblBookingLine", "DiscountDsc", MaxLength:=255)>
    Public Property DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DiscountDsc Value)"
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.DiscountDsc
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' Nothing is ignored here just as in DiscountCodeDsc, so the model keeps its previous
            ' description.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim ExecuteTriggers As Boolean = True
                    Dim OldValue = Me.ItemModel.DiscountDsc
                    If Me.ChangePropertyValue(Me.ItemModel.DiscountDsc, Value, "DiscountDsc") Then
                        Me.RaisePropertyChanged("DiscountDsc")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached = True Then Me.ParentCollection.Modified = True
                    Modified = True
                    Me.PropertyModified(Of String)("DiscountDsc", OldValue, ExecuteTriggers)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DiscountDsc")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("DiscountDsc_ToolTip", "Enter Discount")
            Return ToolTip
        End Get
    End Property

#End Region

#Region "EvidenceDsc"

    Public ReadOnly Property EvidenceDsc_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("EvidenceDsc", label) = False Then
                label = XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property EvidenceDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' Evidence text hides when blank or Nothing, using the same VB equality
                        ' rule as the other descriptions.
                        If EvidenceDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblBookingLine", "EvidenceDsc", MaxLength:=10000)>
    Public Property EvidenceDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(EvidenceDsc Value)"
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.EvidenceDsc
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' A Nothing assignment leaves the evidence unchanged and raises no modified flags or
            ' triggers.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim ExecuteTriggers As Boolean = True
                    Dim OldValue = Me.ItemModel.EvidenceDsc
                    If Me.ChangePropertyValue(Me.ItemModel.EvidenceDsc, Value, "EvidenceDsc") Then
                        Me.RaisePropertyChanged("EvidenceDsc")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached = True Then Me.ParentCollection.Modified = True
                    Modified = True
                    Me.PropertyModified(Of String)("EvidenceDsc", OldValue, ExecuteTriggers)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property EvidenceDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("EvidenceDsc")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("EvidenceDsc_ToolTip", "Enter Evidence")
            Return ToolTip
        End Get
    End Property

#End Region

#Region "EvidenceRequired"
    Public ReadOnly Property EvidenceRequired_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("EvidenceRequired", label) = False Then
                label = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property EvidenceRequired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EvidenceRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' An EvidenceRequired of 0 hides the field in Default mode; any other
                        ' integer shows it.
                        If EvidenceRequired = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblBookingLine", "EvidenceRequired")>
    Public Property EvidenceRequired As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.EvidenceRequired
            Return Nothing
        End Get
        Set(ByVal Value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim ExecuteTriggers As Boolean = True
                Dim OldValue = Me.ItemModel.EvidenceRequired
                If Me.ChangePropertyValue(Me.ItemModel.EvidenceRequired, Value, "EvidenceRequired") Then
                    Me.RaisePropertyChanged("EvidenceRequired")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Integer)("EvidenceRequired", OldValue, ExecuteTriggers)
            End If
        End Set
    End Property

    Public ReadOnly Property EvidenceRequired_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("EvidenceRequired")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("EvidenceRequired_ToolTip", "Enter Evidence Required")
            Return ToolTip
        End Get
    End Property

#End Region

#Region "ExamBoardGrade"

    Public ReadOnly Property ExamBoardGrade_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ExamBoardGrade", label) = False Then
                label = XperiosLanguage.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
            End If
            Return label
        End Get
    End Property

    <VSEditor("tblBookingLine", "ExamBoardGrade")>
    Public Property ExamBoardGrade As System.Guid?
        Get
            ' Placeholder Guid for design mode, so the grade appears selected in the designer.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.ExamBoardGrade.HasValue = True Then Return Me.ItemModel.ExamBoardGrade
            End If
            Return Nothing
        End Get
        Set(ByVal Value As System.Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim ExecuteTriggers As Boolean = True
                Dim OldValue = Me.ItemModel.ExamBoardGrade
                If Me.ChangePropertyValue(Me.ItemModel.ExamBoardGrade, Value, "ExamBoardGrade") Then
                    Me.RaisePropertyChanged("ExamBoardGrade")
                    Me.RaisePropertyChanged("ExamBoardGrade_Visible")
                    ' The lookup selection shown by ExamBoardGrade_ExamBoardGradeLK is derived
                    ' from this Guid, so it is refreshed along with the value and its visibility.
                    Me.RaisePropertyChanged("ExamBoardGrade_ExamBoardGradeLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of System.Guid?)("ExamBoardGrade", OldValue, ExecuteTriggers)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Checkbox for the optional grade. Unchecking clears the Guid. Checking selects the first
    ''' available lookup entry, or, when no lookups exist, shows a message and leaves the grade
    ''' unset.
    ''' </summary>
    Public Property ExamBoardGrade_IsChecked As Boolean
        Get
            Return Me.ExamBoardGrade.HasValue
        End Get
        Set(value As Boolean)
            ' The pre-change checked state, passed to PropertyModified at the end.
            Dim OldValue = Me.ExamBoardGrade.HasValue
            If value = False Then
                ' Goes through the ExamBoardGrade setter, so the model, the modified flags and the
                ' lookup notification all update.
                Me.ExamBoardGrade = Nothing
            Else
                ' With an empty lookup list there is nothing to select, so the user is told to
                ' define a grade first; the checkbox then reads unchecked because HasValue stays
                ' False.
                If Me.AvailableExamBoardGradeLK.Count = 0 Then
                    DisplayMessage("Select " & Me.ExamBoardGrade_Label, "No 'Exam Board Grades' found. Please close this form and define at least one 'Exam Board Grade' in order to select this option")
                Else
                    ' Assigning the first lookup entry is how checking the box gives the grade a
                    ' value; the Guid itself is expected to follow from this lookup property.
                    Me.ExamBoardGrade_ExamBoardGradeLK = Me.AvailableExamBoardGradeLK(0)
                    Me.RaisePropertyChanged("ExamBoardGrade_ExamBoardGradeLK")
                End If
            End If
            ' These notifications and PropertyModified run on every path, including the no-lookups
            ' message path, where the checked state is unchanged.
            Me.RaisePropertyChanged("ExamBoardGrade_IsChecked")
            Me.RaisePropertyChanged("ExamBoardGrade_Visible")
            Me.PropertyModified(Of Boolean)("ExamBoardGrade_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ExamBoardGrade_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamBoardGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Default Then
                        ' In Default mode the grade field follows the checkbox: hidden while no
                        ' grade is set.
                        If Me.ExamBoardGrade.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ExamBoardGrade")
            ' Falls back to the language table when UserDefinedToolTip gives "" or Nothing.
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ExamBoardGrade_ToolTip", "Enter Exam Board Grade")
            Return ToolTip
        End Get
    End Property

#End Region

End Class
