' Exposes the sibling and multi discount fields of the term-3 invoice line as read-only view-model
' properties. Each raw getter reads through Term3InvoiceLineID_DLInvoiceLineLK with
' null-conditional access, and returns a fixed sample value when Bootstrapper.IsDesignMode is set.
' Companion _Formatted, _Label and _Visible properties first consult user hooks
' (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility) and apply built-in behaviour
' only when the hook declines or answers Notspecified. No state is kept here, so every read goes
' back to the linked record and reflects it immediately.
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel

#Region "DLInvoiceLine Fields - Term 3=========================================="




















    ''' <summary>
    ''' One-letter discount type code. Returns Nothing when no linked invoice line is loaded,
    ''' because the ?. access short-circuits instead of throwing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "P"
            Else
                Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
            End If
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Formatted As String
        Get
            Dim s As String = ""
            ' When the hook returns True, the built-in mapping is skipped and s is returned as it
            ' stands after the call. Otherwise the code is translated below.
            If UserGetFormattedValue("Term3InvoiceLineID_SiblingDiscountType", s) = False Then
                If Me.Term3InvoiceLineID_SiblingDiscountType Is Nothing Then
                    s = ""
                Else
                    ' Only uppercase "P" and "V" are recognised. Any other code, including a
                    ' lowercase one, formats as an empty string. These texts are fixed English and
                    ' are not passed through XperiosLanguage, unlike the label.
                    Select Case Me.Term3InvoiceLineID_SiblingDiscountType
                        Case "P"
                            s = "Percentage"
                        Case "V"
                            s = "Value"
                        Case Else
                            s = ""
                    End Select
                End If
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_SiblingDiscountType", s) = False Then
                ' Fallback label looked up by resource key, with the English text used when no
                ' translation exists.
                s = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            ' The hook decides first: Hide and Show are final, Notspecified falls through to the
            ' default rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        ' In read-only mode an empty type is hidden. In VB, Nothing = "" is True,
                        ' so a missing linked line hides the field as well. In edit mode the field
                        ' stays visible so it can be filled.
                        If Me.Term3InvoiceLineID_SiblingDiscountType = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the Percentage choice of the type. Unlike the field itself, it has no
    ''' value-based default: Notspecified always shows it.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Value choice. Like the Percentage choice, Notspecified shows it regardless
    ''' of the current type or view mode.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' If(...?., 0.0F) turns a missing linked line into 0, so callers never see a
                ' Nothing Single.
                Return If(Me.Term3InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue, 0.0F)
            End If
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_SiblingDiscountValue", s) = False Then
                ' The Single is formatted with "{0}", which uses the current culture's default
                ' text. For example, 2.5F gives "2.5" or "2,5" depending on the decimal separator.
                s = String.Format("{0}", Me.Term3InvoiceLineID_SiblingDiscountValue)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_SiblingDiscountValue", s) = False Then
                s = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        ' A zero discount is hidden in read-only mode. Because a missing line
                        ' yields 0 through the fallback above, an unloaded line is hidden the same
                        ' way. A genuine zero discount is indistinguishable from an unloaded line
                        ' here.
                        If Me.Term3InvoiceLineID_SiblingDiscountValue = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same one-letter code pattern as the sibling type. No coded-to-text mapping is given for this
    ''' field here.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode a descriptive placeholder is returned rather than a sample code
                ' such as "P".
                Return "(MultiDiscountType Value)"
            Else
                Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
            End If
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountType_Label As String
        Get
            Dim s As String = ""
            ' Same hook-then-resource fallback as the other labels, keyed on "MultiDiscountType".
            If UserGetLabelDsc("Term3InvoiceLineID_MultiDiscountType", s) = False Then
                s = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        ' Empty or Nothing hides the field in read-only mode, following the same
                        ' comparison rule as the sibling type.
                        If Me.Term3InvoiceLineID_MultiDiscountType = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Missing linked line yields 0.0F, the same as the sibling value.
                Return If(Me.Term3InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue, 0.0F)
            End If
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_MultiDiscountValue", s) = False Then
                ' Culture-dependent default formatting, as for the sibling value. For example, 10F
                ' becomes "10".
                s = String.Format("{0}", Me.Term3InvoiceLineID_MultiDiscountValue)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountValue_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_MultiDiscountValue", s) = False Then
                s = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PropertyAccess.ViewModeEnum.ReadOnly Then
                        ' In read-only mode a zero multi discount, or an unloaded line, hides the
                        ' field. Any non-zero value, including a negative one, keeps it visible.
                        If Me.Term3InvoiceLineID_MultiDiscountValue = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '======================================================================================================================
    '===end code DLInvoiceLine fields
    '======================================================================================================================

#End Region



End Class
