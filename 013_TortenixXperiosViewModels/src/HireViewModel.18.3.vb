' Exposes the fields of the invoice line reached through Term2InvoiceLineID_DLInvoiceLineLK as
' read-only view-model properties, most of them with a label, a visibility flag and sometimes a
' formatted string. Every value getter first checks Bootstrapper.IsDesignMode and returns a fixed
' value there. Otherwise it reads the matching member of the linked line, turning a missing line
' into 0 for numbers, or into Nothing for strings and nullable ids. The formatted and label
' getters let UserGetFormattedValue and UserGetLabelDsc supply text first, and fall back to
' String.Format or XperiosLanguage.GetLanguageString. Each visibility getter asks
' UserCodeCheckVisibility using the property's own name: Hide and Show decide outright, while Null
' hides empty values in Display mode and shows everything in other modes. Nothing is cached, so
' every read goes back to the linked line.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region "Properties Term2InvoiceLineID_Bursary2"
    ''' <summary>
    ''' Uses the same three-way visibility rule as the other _Visible getters below, but keys the
    ''' Display-mode test on whether the nullable Term2InvoiceLineID_Bursary2 holds a value rather
    ''' than on a zero amount.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Bursary2_Visible() As Boolean
        Get
            ' The string passed here is the only thing that identifies this field in the call, so
            ' it has to stay in step with the property name whenever either one changes.
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Bursary2")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Null means the hook gave no decision. In Display mode an id without a value
                ' hides the field; in any other view mode the field is shown whatever its value.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Null
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Term2InvoiceLineID_Bursary2.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                ' Any enum value other than Hide, Show and Null falls through to hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties Bursary1Amt"
    ''' <summary>
    ''' The attribute arguments pair this property with table tblDLInvoiceLine and column
    ''' Bursary1Amt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt() As Decimal
        Get
            ' In design mode the linked line is never read and 1 is returned, so the Display-mode
            ' check in _Visible also sees a nonzero amount.
            If Bootstrapper.IsDesignMode Then Return 1D
            ' The null-conditional access yields Nothing when no linked line is loaded, and If
            ' turns that into 0D. A missing line and a zero bursary therefore look the same to
            ' callers: both give the currency form of 0 and are hidden in Display mode.
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt, 0D)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt_Formatted() As String
        Get
            ' sTemp starts as an empty string. When UserGetFormattedValue returns True, whatever
            ' sTemp holds after that call is returned unchanged.
            Dim sTemp As String = ""
            ' The fallback uses the c specifier under the current culture, so 1234.5 becomes
            ' £1,234.50 under en-GB.
            If Not UserGetFormattedValue("Term2InvoiceLineID_Bursary1Amt", sTemp) Then sTemp = String.Format("{0:c}", Term2InvoiceLineID_Bursary1Amt)
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt_Label() As String
        Get
            Dim sTemp As String = ""
            ' When UserGetLabelDsc returns False, the label comes from
            ' XperiosLanguage.GetLanguageString. That call uses the bare column name as key, not
            ' the prefixed property name that was passed to the hook.
            If Not UserGetLabelDsc("Term2InvoiceLineID_Bursary1Amt", sTemp) Then sTemp = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Bursary1Amt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Null
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' This compares the resolved amount, so both a missing invoice line and a
                        ' stored zero hide the field in Display mode. A negative amount is nonzero
                        ' and still shows.
                        If Term2InvoiceLineID_Bursary1Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties Bursary2Amt"
    ''' <summary>
    ''' The attribute pairs this property with column Bursary2Amt of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt() As Decimal
        Get
            ' This is the same design-mode short-circuit as Bursary1Amt: the linked line is not
            ' touched.
            If Bootstrapper.IsDesignMode Then Return 1D
            ' A missing linked line falls back to 0D, so with no line loaded the formatted text is
            ' the currency form of 0.
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt, 0D)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt_Formatted() As String
        Get
            Dim sTemp As String = ""
            ' The currency fallback applies only when the hook returns False. For example, 250
            ' becomes £250.00 under en-GB.
            If Not UserGetFormattedValue("Term2InvoiceLineID_Bursary2Amt", sTemp) Then sTemp = String.Format("{0:c}", Term2InvoiceLineID_Bursary2Amt)
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt_Label() As String
        Get
            Dim sTemp As String = ""
            ' The hook is keyed on the full property name, while the language lookup uses the
            ' column name Bursary2Amt.
            If Not UserGetLabelDsc("Term2InvoiceLineID_Bursary2Amt", sTemp) Then sTemp = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt_Visible() As Boolean
        Get
            ' The key string matches this property's name so the hook can tell it apart from
            ' Bursary1Amt.
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Bursary2Amt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Null
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Exactly zero hides the field in Display mode; any other amount, positive
                        ' or negative, shows it.
                        If Term2InvoiceLineID_Bursary2Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties Remission"
    ''' <summary>
    ''' The attribute pairs this nullable id with column Remission of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term2InvoiceLineID_Remission() As Guid?
        Get
            ' Design mode returns a parsed Guid rather than Nothing, so HasValue is True and the
            ' Display-mode test in _Visible shows the field.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' There is no If fallback here. The nullable Guid passes straight through, so a
            ' missing line and an unset id both give Nothing.
            Return Me.Term2InvoiceLineID_DLInvoiceLineLK?.Remission
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Remission_Label() As String
        Get
            Dim sTemp As String = ""
            ' The hook is tried first; otherwise the language lookup uses Remission as both key
            ' and default text.
            If Not UserGetLabelDsc("Term2InvoiceLineID_Remission", sTemp) Then sTemp = XperiosLanguage.GetLanguageString("Remission", "Remission")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Remission_Visible() As Boolean
        Get
            ' The hook key is the full property name, not the column name.
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Remission")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Null
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' This tests HasValue rather than comparing with zero because the value is
                        ' a nullable Guid; Nothing hides it in Display mode.
                        If Me.Term2InvoiceLineID_Remission.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties RemissionAmt"
    ''' <summary>
    ''' The attribute pairs this amount with column RemissionAmt of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt() As Decimal
        Get
            ' In design mode 1 is returned without reading the linked line.
            If Bootstrapper.IsDesignMode Then Return 1D
            ' With no linked line the amount resolves to 0D, which the formatted, label and
            ' visibility getters all treat as an ordinary zero.
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.RemissionAmt, 0D)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt_Formatted() As String
        Get
            Dim sTemp As String = ""
            ' The currency format follows the current culture; 0 gives £0.00 under en-GB.
            If Not UserGetFormattedValue("Term2InvoiceLineID_RemissionAmt", sTemp) Then sTemp = String.Format("{0:c}", Term2InvoiceLineID_RemissionAmt)
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt_Label() As String
        Get
            Dim sTemp As String = ""
            ' The fallback language key is RemissionAmt.
            If Not UserGetLabelDsc("Term2InvoiceLineID_RemissionAmt", sTemp) Then sTemp = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_RemissionAmt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Null
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A zero remission amount, including the one from a missing line, hides
                        ' the field in Display mode only.
                        If Term2InvoiceLineID_RemissionAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties DiscountCodeID"
    ''' <summary>
    ''' The attribute pairs this nullable id with column DiscountCodeID of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeID() As Guid?
        Get
            ' As with Remission, design mode returns a non-Nothing Guid so that HasValue is True.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The nullable value passes through, so a missing line gives Nothing rather than a
            ' default.
            Return Me.Term2InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeID_Label() As String
        Get
            Dim sTemp As String = ""
            ' The hook key is the prefixed property name; the language key is the bare column name
            ' DiscountCodeID.
            If Not UserGetLabelDsc("Term2InvoiceLineID_DiscountCodeID", sTemp) Then sTemp = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DiscountCodeID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Null
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' For a nullable id the empty case is Nothing, checked with HasValue.
                        If Me.Term2InvoiceLineID_DiscountCodeID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties DiscountCodeAmt"
    ''' <summary>
    ''' The attribute pairs this amount with column DiscountCodeAmt of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt() As Decimal
        Get
            ' In design mode 1 is returned and the linked line is ignored.
            If Bootstrapper.IsDesignMode Then Return 1D
            ' A missing line becomes 0D, the same as a stored zero.
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt, 0D)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt_Formatted() As String
        Get
            Dim sTemp As String = ""
            ' The formatted text is the currency form of the resolved amount unless the hook
            ' supplies its own text.
            If Not UserGetFormattedValue("Term2InvoiceLineID_DiscountCodeAmt", sTemp) Then sTemp = String.Format("{0:c}", Term2InvoiceLineID_DiscountCodeAmt)
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt_Label() As String
        Get
            Dim sTemp As String = ""
            ' The fallback language key is DiscountCodeAmt.
            If Not UserGetLabelDsc("Term2InvoiceLineID_DiscountCodeAmt", sTemp) Then sTemp = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DiscountCodeAmt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Null
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In Display mode a zero discount amount hides the field; other modes
                        ' always show it when the hook returns Null.
                        If Term2InvoiceLineID_DiscountCodeAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties DiscountDsc"
    ''' <summary>
    ''' MaxLength:=255 is passed to the attribute alongside the table and column names.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term2InvoiceLineID_DiscountDsc() As String
        Get
            ' In design mode a fixed descriptive text is returned instead of reading the line.
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            ' This returns Nothing when no line is linked, so callers may receive a Nothing
            ' string.
            Return Me.Term2InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_DiscountDsc_Label() As String
        Get
            Dim sTemp As String = ""
            ' The language key is the column name DiscountDsc, with a shorter default text.
            If Not UserGetLabelDsc("Term2InvoiceLineID_DiscountDsc", sTemp) Then sTemp = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_DiscountDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DiscountDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Null
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In VB a Nothing string compared with "" using = gives True. Both a
                        ' missing line and an empty description therefore hide the field in
                        ' Display mode.
                        If Term2InvoiceLineID_DiscountDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties SiblingDiscountType"
    ''' <summary>
    ''' MaxLength:=1 matches the single-letter codes that the _Formatted getter decodes.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType() As String
        Get
            ' In design mode P is returned, which the _Formatted getter turns into Percentage.
            If Bootstrapper.IsDesignMode Then Return "P"
            Return Me.Term2InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Formatted() As String
        Get
            Dim sTemp As String = ""
            ' The code is mapped here only when the hook returns False.
            If Not UserGetFormattedValue("Term2InvoiceLineID_SiblingDiscountType", sTemp) Then
                ' When no line is linked the value is Nothing, and the text stays empty.
                If Term2InvoiceLineID_SiblingDiscountType Is Nothing Then
                    sTemp = ""
                Else
                    ' P maps to Percentage and V maps to Value. Any other code, for example X,
                    ' yields an empty string rather than the raw letter.
                    Select Case Term2InvoiceLineID_SiblingDiscountType
                        Case "P" : sTemp = "Percentage"
                        Case "V" : sTemp = "Value"
                        Case Else : sTemp = ""
                    End Select
                End If
            End If
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Label() As String
        Get
            Dim sTemp As String = ""
            ' The fallback language key is SiblingDiscountType.
            If Not UserGetLabelDsc("Term2InvoiceLineID_SiblingDiscountType", sTemp) Then sTemp = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscountType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Null
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' This compares the raw code, not the formatted text. An unknown code such
                        ' as X is non-empty and stays visible even though its formatted text is
                        ' empty.
                        If Term2InvoiceLineID_SiblingDiscountType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This flag controls the Percentage choice of the type on its own key. When the hook returns
    ''' Null, the choice is shown regardless of ViewMode or the current value.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Percentage_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscountType_Percentage")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Null
                    ' No ViewMode or value test is made here, unlike the field-level getters.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the companion flag for the Value choice and follows the same rule as the Percentage
    ''' flag.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountType_Value_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscountType_Value")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Null
                    ' A Null answer always shows the choice.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties SiblingDiscountValue"
    ''' <summary>
    ''' The attribute pairs this Single with column SiblingDiscountValue of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue() As Single
        Get
            ' In design mode the integer 1 is returned, widened to Single.
            If Bootstrapper.IsDesignMode Then Return 1
            ' When no line is linked the value falls back to 0F.
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue, 0F)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue_Formatted() As String
        Get
            Dim sTemp As String = ""
            ' The fallback uses plain {0}, the general form of the Single under the current
            ' culture. For example, 12.5 gives 12.5 where the decimal separator is a dot; no
            ' currency symbol is added.
            If Not UserGetFormattedValue("Term2InvoiceLineID_SiblingDiscountValue", sTemp) Then sTemp = String.Format("{0}", Term2InvoiceLineID_SiblingDiscountValue)
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue_Label() As String
        Get
            Dim sTemp As String = ""
            ' The fallback language key is SiblingDiscountValue.
            If Not UserGetLabelDsc("Term2InvoiceLineID_SiblingDiscountValue", sTemp) Then sTemp = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscountValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscountValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Null
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In Display mode only an exact 0 hides the field; any other Single value
                        ' shows it.
                        If Term2InvoiceLineID_SiblingDiscountValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties SiblingDiscount"
    ''' <summary>
    ''' The attribute pairs this Decimal amount with column SiblingDiscount of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount() As Decimal
        Get
            ' In design mode 1 is returned and the linked line is not read.
            If Bootstrapper.IsDesignMode Then Return 1D
            ' A missing line gives 0D, so the field shows as a zero currency value.
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount, 0D)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Formatted() As String
        Get
            Dim sTemp As String = ""
            ' The currency fallback applies, unlike the plain format used for
            ' SiblingDiscountValue.
            If Not UserGetFormattedValue("Term2InvoiceLineID_SiblingDiscount", sTemp) Then sTemp = String.Format("{0:c}", Term2InvoiceLineID_SiblingDiscount)
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Label() As String
        Get
            Dim sTemp As String = ""
            ' The fallback language key is SiblingDiscount.
            If Not UserGetLabelDsc("Term2InvoiceLineID_SiblingDiscount", sTemp) Then sTemp = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscount")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Null
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A zero sibling discount hides the field in Display mode.
                        If Term2InvoiceLineID_SiblingDiscount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties MultiDiscountType"
    ''' <summary>
    ''' MaxLength:=1 is passed to the attribute for this single-character column.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountType() As String
        Get
            ' In design mode a fixed text is returned instead of reading the line.
            If Bootstrapper.IsDesignMode Then Return "(MultiDiscountType Value)"
            ' This returns Nothing when no line is linked.
            Return Me.Term2InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountType_Label() As String
        Get
            Dim sTemp As String = ""
            ' The fallback language key is MultiDiscountType.
            If Not UserGetLabelDsc("Term2InvoiceLineID_MultiDiscountType", sTemp) Then sTemp = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_MultiDiscountType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Null
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Because Nothing equals "" under =, a missing line hides this field in
                        ' Display mode.
                        If Term2InvoiceLineID_MultiDiscountType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties MultiDiscountValue"
    ''' <summary>
    ''' The attribute pairs this Single with column MultiDiscountValue of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue() As Single
        Get
            ' In design mode the integer 1 is returned, widened to Single.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing line gives 0F.
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue, 0F)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue_Formatted() As String
        Get
            Dim sTemp As String = ""
            ' The fallback formats with plain {0}, with no currency symbol, the same as
            ' SiblingDiscountValue.
            If Not UserGetFormattedValue("Term2InvoiceLineID_MultiDiscountValue", sTemp) Then sTemp = String.Format("{0}", Term2InvoiceLineID_MultiDiscountValue)
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue_Label() As String
        Get
            Dim sTemp As String = ""
            ' The fallback language key is MultiDiscountValue.
            If Not UserGetLabelDsc("Term2InvoiceLineID_MultiDiscountValue", sTemp) Then sTemp = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_MultiDiscountValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_MultiDiscountValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Null
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In Display mode only an exact zero hides the field.
                        If Term2InvoiceLineID_MultiDiscountValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties MultiDiscount"
    ''' <summary>
    ''' The attribute pairs this Decimal amount with column MultiDiscount of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount() As Decimal
        Get
            ' In design mode 1 is returned.
            If Bootstrapper.IsDesignMode Then Return 1D
            ' A missing line gives 0D.
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.MultiDiscount, 0D)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Formatted() As String
        Get
            Dim sTemp As String = ""
            ' The fallback is a currency format under the current culture.
            If Not UserGetFormattedValue("Term2InvoiceLineID_MultiDiscount", sTemp) Then sTemp = String.Format("{0:c}", Term2InvoiceLineID_MultiDiscount)
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Label() As String
        Get
            Dim sTemp As String = ""
            ' The fallback language key is MultiDiscount.
            If Not UserGetLabelDsc("Term2InvoiceLineID_MultiDiscount", sTemp) Then sTemp = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_MultiDiscount")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Null
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A zero multi discount hides the field in Display mode; other modes show
                        ' it when the hook returns Null.
                        If Term2InvoiceLineID_MultiDiscount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties Discount"
    ''' <summary>
    ''' The attribute pairs this Decimal amount with column Discount of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term2InvoiceLineID_Discount() As Decimal
        Get
            ' In design mode 1 is returned without touching the linked line.
            If Bootstrapper.IsDesignMode Then Return 1D
            ' When no line is linked the value is 0D, the same as a stored zero discount.
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.Discount, 0D)
        End Get
    End Property
#End Region

End Class
