' Exposes display-ready, read-only fields of the invoice line reached through
' Term6InvoiceLineID_DLInvoiceLineLK on HireViewModel. Each field follows one pattern. A raw
' getter reads the linked LKDLInvoiceLineViewModel, or returns a fixed sample value in design
' mode. Its _Formatted, _Label and _Visible companions call that getter, but first give the user
' hooks (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility) a chance to supply the
' result, keyed by the field's name as text. Without a hook answer, the defaults are culture
' formatting, language-table labels, and a rule that hides empty fields in INSERT mode. Nothing is
' cached, so every read goes through the link property again.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel

#Region "Term6InvoiceLineID_Prototypes"


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_Bursary1Amt"



#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_Bursary2Amt"






#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_Remission"





#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_RemissionAmt"






#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_DiscountCodeID"





#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_DiscountCodeAmt"






#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_DiscountDsc"





#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_SiblingDiscountType"

    ''' <summary>
    ''' ReadOnly property to gain access to the SiblingDiscountType property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType As String
        Get

            ' Design-time surfaces have no loaded data, so a fixed sample code is returned instead
            ' of touching the link; at runtime this branch is skipped.
            If Bootstrapper.IsDesignMode Then
                Return "P"
            End If

            ' The linked invoice line is read once into a local so the null check and the value
            ' read use the same object.
            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' With no linked line the result is Nothing; the formatted and visibility companions
            ' below treat that the same as an empty code.
            If oItem Is Nothing Then Return Nothing
            Return oItem.SiblingDiscountType

        End Get

    End Property

    ''' <summary>
    ''' Turns the one-letter code into a display word unless the formatting hook answers for this
    ''' field; the key passed to the hooks is the property name as text, so keep the two in step
    ''' when renaming.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Formatted As String
        Get

            Dim sCustom As String = ""
            ' A True return means the hook handled the field and sCustom is returned as it stands,
            ' even if empty; only a False return reaches the built-in mapping.
            If Not UserGetFormattedValue("Term6InvoiceLineID_SiblingDiscountType", sCustom) Then

                ' A missing link yields Nothing here, and returning an empty string keeps bound
                ' text from receiving null.
                If Term6InvoiceLineID_SiblingDiscountType Is Nothing Then
                    Return ""
                End If

                ' Mapping is exact: "P" gives "Percentage", "V" gives "Value", and any other code
                ' gives an empty string rather than the raw letter.
                Select Case Term6InvoiceLineID_SiblingDiscountType

                    Case "P"
                        Return "Percentage"

                    Case "V"
                        Return "Value"

                    Case Else
                        Return ""

                End Select

            End If
            Return sCustom
        End Get
    End Property

    ''' <summary>
    ''' Label text comes from the label hook when it answers True; otherwise the language table is
    ''' asked for the key "SiblingDiscountType", passing the English wording alongside it.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim sCustom As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_SiblingDiscountType", sCustom) Then
                Return XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return sCustom
        End Get
    End Property

    ''' <summary>
    ''' Visibility resolves in two layers: an explicit Hide or Show from the user hook wins
    ''' outright, and only Notspecified falls through to the default rule.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In INSERT mode an empty code hides the field. For example, with no linked
                    ' line the getter returns Nothing, which VB's = treats as equal to "", so the
                    ' field is hidden. Every other view mode shows it whatever its content.
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        If Term6InvoiceLineID_SiblingDiscountType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                ' Any enum value other than the three handled ones hides the field rather than
                ' showing it.
                Case Else


                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Visibility keyed as Term6InvoiceLineID_SiblingDiscountType_Percentage. Unlike the field
    ''' itself, Notspecified shows it in every view mode and whatever the current code is, so only
    ''' an explicit Hide or an unrecognised enum value hides it.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountType_Percentage")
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
    ''' Same rule as the Percentage visibility, keyed for Value; it does not look at the stored code
    ''' or the view mode.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountType_Value")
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

#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_SiblingDiscountValue"

    ''' <summary>
    ''' ReadOnly property to gain access to the SiblingDiscountValue property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue As Single
        Get

            ' Design mode returns a sample of 1 rather than reading the link.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' Returning Nothing from a Single property yields 0, so a missing link reads exactly
            ' like a stored zero to every caller.
            If oItem Is Nothing Then Return Nothing
            Return oItem.SiblingDiscountValue

        End Get

    End Property

    ''' <summary>
    ''' "{0}" uses the Single's default text under the current culture, so 2.5 shows as "2.5", or
    ''' "2,5" where the comma is the decimal separator; no currency symbol or fixed decimal count is
    ''' applied.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get

            Dim sCustom As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_SiblingDiscountValue", sCustom) Then
                Return String.Format("{0}", Term6InvoiceLineID_SiblingDiscountValue)
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim sCustom As String = ""
            ' Falls back to the language table under the key "SiblingDiscountValue" when the label
            ' hook does not answer for this field.
            If Not UserGetLabelDsc("Term6InvoiceLineID_SiblingDiscountValue", sCustom) Then
                Return XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return sCustom
        End Get
    End Property

    ''' <summary>
    ''' Same two-layer rule as the type field, but the INSERT-mode emptiness test is a numeric
    ''' comparison with zero.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SiblingDiscountValue")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In INSERT mode a value of exactly 0 hides the field; since a missing link
                    ' also reads as 0, a new record with no linked line hides it. A small non-zero
                    ' value such as 0.001 still shows.
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        If Term6InvoiceLineID_SiblingDiscountValue = 0 Then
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


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_SiblingDiscount"






#End Region


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_MultiDiscountType"

    ''' <summary>
    ''' ReadOnly property to gain access to the MultiDiscountType property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountType As String
        Get

            ' Design mode returns a descriptive placeholder string instead of a one-letter code.
            If Bootstrapper.IsDesignMode Then
                Return "(MultiDiscountType Value)"
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' No linked line gives Nothing, which the visibility check below treats as an empty
            ' string.
            If oItem Is Nothing Then Return Nothing
            Return oItem.MultiDiscountType

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountType_Label As String
        Get
            Dim sCustom As String = ""
            ' The label hook result wins when it returns True; otherwise the language table
            ' supplies the label for "MultiDiscountType".
            If Not UserGetLabelDsc("Term6InvoiceLineID_MultiDiscountType", sCustom) Then
                Return XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get

            ' Hook Hide or Show decides outright; Notspecified falls to the INSERT-mode emptiness
            ' rule.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_MultiDiscountType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        ' Nothing from a missing link compares equal to "" here, so a new record
                        ' without a linked line hides the field; outside INSERT mode it always
                        ' shows.
                        If Term6InvoiceLineID_MultiDiscountType = "" Then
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


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_MultiDiscountValue"

    ''' <summary>
    ''' ReadOnly property to gain access to the MultiDiscountValue property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountValue As Single
        Get

            ' Design mode returns a sample of 1 so the designer has a number to render.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' Nothing converts to 0 for a Single, so a missing link and a stored zero cannot be
            ' told apart.
            If oItem Is Nothing Then Return Nothing
            Return oItem.MultiDiscountValue

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountValue_Formatted As String
        Get

            Dim sCustom As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_MultiDiscountValue", sCustom) Then
                ' Plain "{0}" formatting follows the current culture's number style with no
                ' currency symbol, e.g. 10 shows as "10".
                Return String.Format("{0}", Term6InvoiceLineID_MultiDiscountValue)
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountValue_Label As String
        Get
            Dim sCustom As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_MultiDiscountValue", sCustom) Then
                ' The language key "MultiDiscountValue" is used only when the label hook returns
                ' False.
                Return XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get

            ' Explicit hook answers win; Notspecified applies the zero test in INSERT mode only.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_MultiDiscountValue")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        ' A zero value, including the 0 produced by a missing link, hides the
                        ' field while inserting; any non-zero value shows it.
                        If Term6InvoiceLineID_MultiDiscountValue = 0 Then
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


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_MultiDiscount"


    ''' <summary>
    ''' Formats Term6InvoiceLineID_MultiDiscount with "{0:c}", the current culture's currency
    ''' format; for example 12.5 becomes "£12.50" under en-GB, unless the formatting hook supplies
    ''' its own text.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Formatted As String
        Get

            Dim sCustom As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_MultiDiscount", sCustom) Then
                Return String.Format("{0:c}", Term6InvoiceLineID_MultiDiscount)
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim sCustom As String = ""
            ' The label hook takes precedence; the language table supplies "MultiDiscount"
            ' otherwise.
            If Not UserGetLabelDsc("Term6InvoiceLineID_MultiDiscount", sCustom) Then
                Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Visible As Boolean
        Get

            ' Hide and Show from the hook decide directly; Notspecified defers to the INSERT-mode
            ' zero test below.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_MultiDiscount")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        ' While inserting, a zero amount hides the field; in every other view mode
                        ' it is shown regardless of amount.
                        If Term6InvoiceLineID_MultiDiscount = 0 Then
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


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_Discount"

    ''' <summary>
    ''' ReadOnly property to gain access to the Discount property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term6InvoiceLineID_Discount As Decimal
        Get

            ' Design mode returns a sample of 1 rather than reading data.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' Returning Nothing from a Decimal property yields 0D, so a missing link reads as a
            ' zero discount.
            If oItem Is Nothing Then Return Nothing
            Return oItem.Discount

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_Discount_Formatted As String
        Get

            Dim sCustom As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_Discount", sCustom) Then
                ' "{0:c}" rounds to the culture's currency decimals, e.g. 3.456 becomes "$3.46"
                ' under en-US; the underlying Decimal keeps full precision.
                Return String.Format("{0:c}", Term6InvoiceLineID_Discount)
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Discount_Label As String
        Get
            Dim sCustom As String = ""
            ' The language key and the English fallback text are both "Discount".
            If Not UserGetLabelDsc("Term6InvoiceLineID_Discount", sCustom) Then
                Return XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_Discount_Visible As Boolean
        Get

            ' Explicit hook answers win; any enum value outside the three handled cases hides the
            ' field.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Discount")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        ' While inserting, a zero discount, including one from a missing link,
                        ' hides the field; outside INSERT mode it always shows.
                        If Term6InvoiceLineID_Discount = 0 Then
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


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_DeliveryCharge"

    ''' <summary>
    ''' ReadOnly property to gain access to the DeliveryCharge property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge As Decimal
        Get

            ' Design mode returns a sample of 1 so the designer has a value to show.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            If oItem Is Nothing Then Return Nothing
            ' With no linked line the method returned 0D above; otherwise the charge comes
            ' straight from the linked view model.
            Return oItem.DeliveryCharge

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge_Formatted As String
        Get

            Dim sCustom As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_DeliveryCharge", sCustom) Then
                ' Formatted as currency in the current culture, e.g. 25 becomes "£25.00" under
                ' en-GB, unless the formatting hook answers True.
                Return String.Format("{0:c}", Term6InvoiceLineID_DeliveryCharge)
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim sCustom As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_DeliveryCharge", sCustom) Then
                ' The language table supplies "Delivery Charge" only when the label hook does not
                ' handle the field.
                Return XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get

            ' Hook Hide or Show decides outright; Notspecified falls to the INSERT-mode zero test.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DeliveryCharge")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.INSERT Then
                        ' A zero charge hides the field while inserting; any other view mode shows
                        ' it even at zero.
                        If Term6InvoiceLineID_DeliveryCharge = 0 Then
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


#Region "Term6InvoiceLineID_tblDLInvoiceLineLK_UnitCharge"

    ''' <summary>
    ''' ReadOnly property to gain access to the UnitCharge property from from tblDLInvoiceLine via the DLInvoiceLine linkMode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "UnitCharge")>
    Public ReadOnly Property Term6InvoiceLineID_UnitCharge As Decimal
        Get

            ' Design mode returns a sample of 1 in place of the linked value.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim oItem As LKDLInvoiceLineViewModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' A missing link returns Nothing, which becomes 0D for a Decimal, so callers see a
            ' zero unit charge.
            If oItem Is Nothing Then Return Nothing
            Return oItem.UnitCharge

        End Get

    End Property

    Public ReadOnly Property Term6InvoiceLineID_UnitCharge_Formatted As String
        Get

            Dim sCustom As String = ""
            If Not UserGetFormattedValue("Term6InvoiceLineID_UnitCharge", sCustom) Then
                ' Currency formatting follows the current culture, e.g. 7.5 becomes "$7.50" under
                ' en-US; a hook result replaces it entirely.
                Return String.Format("{0:c}", Term6InvoiceLineID_UnitCharge)
            End If
            Return sCustom
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_UnitCharge_Label As String
        Get
            Dim sCustom As String = ""
            If Not UserGetLabelDsc("Term6InvoiceLineID_UnitCharge", sCustom) Then
                ' Falls back to the language key "UnitCharge" with the English wording when the
                ' label hook returns False.
                Return XperiosLanguage.GetLanguageString("UnitCharge", "Unit Charge")
            End If
            Return sCustom
        End Get
    End Property


#End Region


#End Region

End Class
