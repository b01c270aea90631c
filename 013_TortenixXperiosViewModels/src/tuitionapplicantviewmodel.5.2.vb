Option Explicit On : Option Strict Off : Option Infer On
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.MSSQL

''' <summary>
''' Methods and properties for the TuitionApplicantViewModel class.
''' </summary>
Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Form Action Defaults (DONT PUT THINGS BEYOND THIS SECTION)"
    'If you want to view actions/properties below this section, you can use "#Region "Form Action Defaults", next middle mouse button click on close region.
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountValue")
                ' A user-code Hide or Show overrides the mode and value rules below, and only
                ' Notspecified lets those rules apply. Any other result of the check hides the
                ' field.
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no user-code rule, the field is shown in Add, Edit and View alike, but only
                ' while its value is non-zero.
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In this single-line form the Else binds to the inner If, so once the mode
                    ' matches the line always returns True or False. Any other mode falls through
                    ' to the next line.
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Add Then If Me.Term1InvoiceLineID_SiblingDiscountValue = Nothing Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Edit Then If Me.Term1InvoiceLineID_SiblingDiscountValue = Nothing Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.View Then If Me.Term1InvoiceLineID_SiblingDiscountValue = Nothing Then Return False Else Return True
                    ' A view mode other than Add, Edit or View hides the field.
                    Return False
                Case Else
                    Return False
            End Select


        End Get
    End Property


    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount As System.Decimal
        Get
            ' Design mode never reads the lookup row. Because 1 is non-zero, the visibility rule
            ' below shows the field in the designer.
            If IsDesignMode = True Then Return 1
            ' Option Strict Off lets the nullable result of ?. narrow to Decimal without an
            ' explicit conversion. The other value-typed lookups below rely on the same thing.
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim s As String = ""
            ' A user-supplied format wins. Otherwise "{0:c}" formats as currency in the current
            ' culture, so 12.5 becomes "£12.50" under en-GB or "$12.50" under en-US.
            If Me.UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscount", s) = False Then s = String.Format("{0:c}", Term1InvoiceLineID_SiblingDiscount)
            Return s
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Label As String
        Get
            'Check for Language Key.
            Dim s As String = ""
            ' A user label wins. Otherwise the caption comes from the language table under the key
            ' SiblingDiscount, falling back to the English text given.
            If Me.UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscount", s) = False Then s = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Same override and mode rules as the value above, but keyed on and tested against the sibling
    ''' discount amount itself.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscount")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For a Decimal, Nothing means 0, so a sibling discount of exactly 0.00 hides
                    ' the field in every mode. An amount of 0.01, or any negative amount, shows
                    ' it.
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Add Then If Me.Term1InvoiceLineID_SiblingDiscount = Nothing Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Edit Then If Me.Term1InvoiceLineID_SiblingDiscount = Nothing Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.View Then If Me.Term1InvoiceLineID_SiblingDiscount = Nothing Then Return False Else Return True
                    Return False
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' MaxLength:=1 limits the editor for this field to a single character.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType As System.String
        Get
            ' Design mode returns non-empty text, so the rule below shows the field in the
            ' designer.
            If IsDesignMode = True Then Return "(MultiDiscountType Value)"
            ' A missing lookup row gives Nothing here, which the visibility rule treats the same
            ' as empty text.
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType_Label As String
        Get
            'Check for Language Key.
            Dim s As String = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_MultiDiscountType", s) = False Then s = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            Return s
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscountType")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB string equality treats Nothing as equal to "". So an empty type and a
                    ' missing lookup row both hide the field, while a single space still shows it.
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Add Then If Me.Term1InvoiceLineID_MultiDiscountType = "" Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Edit Then If Me.Term1InvoiceLineID_MultiDiscountType = "" Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.View Then If Me.Term1InvoiceLineID_MultiDiscountType = "" Then Return False Else Return True
                    Return False
                Case Else
                    Return False
            End Select

        End Get
    End Property


    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue As System.Single
        Get
            ' Design mode returns 1, which is non-zero, so the field is shown in the designer.
            If IsDesignMode = True Then Return 1
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            Dim s As String = ""
            ' Unlike the money fields, this uses "{0}" and formats as a plain number in the
            ' current culture. For example, 2.5 shows as "2.5", or "2,5" under a comma-decimal
            ' culture.
            If Me.UserGetFormattedValue("Term1InvoiceLineID_MultiDiscountValue", s) = False Then s = String.Format("{0}", Term1InvoiceLineID_MultiDiscountValue)
            Return s
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Label As String
        Get
            'Check for Language Key.
            Dim s As String = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_MultiDiscountValue", s) = False Then s = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            Return s
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscountValue")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For a Single, Nothing means 0.0, so only an exact zero hides the field. Any
                    ' non-zero value, however small, still shows it.
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Add Then If Me.Term1InvoiceLineID_MultiDiscountValue = Nothing Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Edit Then If Me.Term1InvoiceLineID_MultiDiscountValue = Nothing Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.View Then If Me.Term1InvoiceLineID_MultiDiscountValue = Nothing Then Return False Else Return True
                    Return False
                Case Else
                    Return False
            End Select

        End Get
    End Property


    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount As System.Decimal
        Get
            If IsDesignMode = True Then Return 1
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscount
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim s As String = ""
            ' Currency format in the current culture, unless UserGetFormattedValue supplies text
            ' first.
            If Me.UserGetFormattedValue("Term1InvoiceLineID_MultiDiscount", s) = False Then s = String.Format("{0:c}", Term1InvoiceLineID_MultiDiscount)
            Return s
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Label As String
        Get
            'Check for Language Key.
            Dim s As String = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_MultiDiscount", s) = False Then s = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            Return s
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscount")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A multi discount of exactly zero hides the field in every mode, including
                    ' View.
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Add Then If Me.Term1InvoiceLineID_MultiDiscount = Nothing Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Edit Then If Me.Term1InvoiceLineID_MultiDiscount = Nothing Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.View Then If Me.Term1InvoiceLineID_MultiDiscount = Nothing Then Return False Else Return True
                    Return False
                Case Else
                    Return False
            End Select

        End Get
    End Property


    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term1InvoiceLineID_Discount As System.Decimal
        Get
            If IsDesignMode = True Then Return 1
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.Discount
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Discount_Formatted As String
        Get
            Dim s As String = ""
            ' Currency format in the current culture; for example, 5 becomes "£5.00" under en-GB.
            If Me.UserGetFormattedValue("Term1InvoiceLineID_Discount", s) = False Then s = String.Format("{0:c}", Term1InvoiceLineID_Discount)
            Return s
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Discount_Label As String
        Get
            'Check for Language Key.
            Dim s As String = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_Discount", s) = False Then s = XperiosLanguage.GetLanguageString("Discount", "Discount")
            Return s
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Discount_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_Discount")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero discount hides the field; a negative discount still shows it.
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Add Then If Me.Term1InvoiceLineID_Discount = Nothing Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Edit Then If Me.Term1InvoiceLineID_Discount = Nothing Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.View Then If Me.Term1InvoiceLineID_Discount = Nothing Then Return False Else Return True
                    Return False
                Case Else
                    Return False
            End Select

        End Get
    End Property


    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge As System.Decimal
        Get
            If IsDesignMode = True Then Return 1
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            Dim s As String = ""
            ' Currency format in the current culture, unless UserGetFormattedValue supplies text
            ' first.
            If Me.UserGetFormattedValue("Term1InvoiceLineID_DeliveryCharge", s) = False Then s = String.Format("{0:c}", Term1InvoiceLineID_DeliveryCharge)
            Return s
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Label As String
        Get
            'Check for Language Key.
            Dim s As String = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_DeliveryCharge", s) = False Then s = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            Return s
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_DeliveryCharge")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A delivery charge of exactly zero hides the field in every mode, while any
                    ' non-zero charge shows it.
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Add Then If Me.Term1InvoiceLineID_DeliveryCharge = Nothing Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Edit Then If Me.Term1InvoiceLineID_DeliveryCharge = Nothing Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.View Then If Me.Term1InvoiceLineID_DeliveryCharge = Nothing Then Return False Else Return True
                    Return False
                Case Else
                    Return False
            End Select

        End Get
    End Property


    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "UnitCharge")>
    Public ReadOnly Property Term1InvoiceLineID_UnitCharge As System.Decimal
        Get
            If IsDesignMode = True Then Return 1
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.UnitCharge
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_UnitCharge_Formatted As String
        Get
            Dim s As String = ""
            ' Currency format in the current culture, unless UserGetFormattedValue supplies text
            ' first.
            If Me.UserGetFormattedValue("Term1InvoiceLineID_UnitCharge", s) = False Then s = String.Format("{0:c}", Term1InvoiceLineID_UnitCharge)
            Return s
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_UnitCharge_Label As String
        Get
            'Check for Language Key.
            Dim s As String = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_UnitCharge", s) = False Then s = XperiosLanguage.GetLanguageString("UnitCharge", "Unit Charge")
            Return s
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_UnitCharge_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_UnitCharge")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero unit charge hides the field, even in View mode.
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Add Then If Me.Term1InvoiceLineID_UnitCharge = Nothing Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Edit Then If Me.Term1InvoiceLineID_UnitCharge = Nothing Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.View Then If Me.Term1InvoiceLineID_UnitCharge = Nothing Then Return False Else Return True
                    Return False
                Case Else
                    Return False
            End Select

        End Get
    End Property


    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue As System.Decimal
        Get
            If IsDesignMode = True Then Return 1
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.GoodsValue
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim s As String = ""
            ' Currency format in the current culture, unless UserGetFormattedValue supplies text
            ' first.
            If Me.UserGetFormattedValue("Term1InvoiceLineID_GoodsValue", s) = False Then s = String.Format("{0:c}", Term1InvoiceLineID_GoodsValue)
            Return s
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Label As String
        Get
            'Check for Language Key.
            Dim s As String = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_GoodsValue", s) = False Then s = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            Return s
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_GoodsValue")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A goods value of exactly zero hides the field; any other value shows it.
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Add Then If Me.Term1InvoiceLineID_GoodsValue = Nothing Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Edit Then If Me.Term1InvoiceLineID_GoodsValue = Nothing Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.View Then If Me.Term1InvoiceLineID_GoodsValue = Nothing Then Return False Else Return True
                    Return False
                Case Else
                    Return False
            End Select

        End Get
    End Property


    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term1InvoiceLineID_VATValue As System.Decimal
        Get
            If IsDesignMode = True Then Return 1
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.VATValue
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATValue_Formatted As String
        Get
            Dim s As String = ""
            ' Currency format in the current culture, unless UserGetFormattedValue supplies text
            ' first.
            If Me.UserGetFormattedValue("Term1InvoiceLineID_VATValue", s) = False Then s = String.Format("{0:c}", Term1InvoiceLineID_VATValue)
            Return s
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATValue_Label As String
        Get
            'Check for Language Key.
            Dim s As String = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_VATValue", s) = False Then s = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            Return s
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_VATValue_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_VATValue")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A VAT value of exactly zero hides the field, so a zero-rated line shows no
                    ' VAT figure unless a user-code rule says Show.
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Add Then If Me.Term1InvoiceLineID_VATValue = Nothing Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Edit Then If Me.Term1InvoiceLineID_VATValue = Nothing Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.View Then If Me.Term1InvoiceLineID_VATValue = Nothing Then Return False Else Return True
                    Return False
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' MaxLength:=255 caps the narrative editor at 255 characters.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property Term1InvoiceLineID_Narrative As System.String
        Get
            If IsDesignMode = True Then Return "(Narrative Value)"
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.Narrative
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Narrative_Label As String
        Get
            'Check for Language Key.
            Dim s As String = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_Narrative", s) = False Then s = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            Return s
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Narrative_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_Narrative")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Nothing narrative compares equal to "", so a missing lookup row and a
                    ' blank narrative both hide the field.
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Add Then If Me.Term1InvoiceLineID_Narrative = "" Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Edit Then If Me.Term1InvoiceLineID_Narrative = "" Then Return False Else Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.View Then If Me.Term1InvoiceLineID_Narrative = "" Then Return False Else Return True
                    Return False
                Case Else
                    Return False
            End Select

        End Get
    End Property


    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode As System.Guid
        Get
            If IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.LedgerCode
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_LedgerCode_Label As String
        Get
            'Check for Language Key.
            Dim s As String = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_LedgerCode", s) = False Then s = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Return s
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_LedgerCode_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_LedgerCode")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the amounts, the ledger code is shown in Add and Edit whatever its
                    ' value, and hidden by default in View.
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Add Then Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Edit Then Return True
                    Return False
                Case Else
                    Return False
            End Select

        End Get
    End Property


    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term1InvoiceLineID_ServiceType As System.Guid
        Get
            If IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.ServiceType
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_ServiceType_Label As String
        Get
            'Check for Language Key.
            Dim s As String = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_ServiceType", s) = False Then s = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return s
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_ServiceType_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_ServiceType")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as the ledger code: shown in Add and Edit, and hidden in View
                    ' unless a user-code rule says Show.
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Add Then Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Edit Then Return True
                    Return False
                Case Else
                    Return False
            End Select

        End Get
    End Property


    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term1InvoiceLineID_SourceType As System.Byte
        Get
            ' Design mode never reads the lookup row. A value of 0 formats as Manual, and the
            ' source type field is shown in Add and Edit regardless.
            If IsDesignMode = True Then Return 0
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.SourceType
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_Formatted As String
        Get
            Dim s As String = ""
            ' A user-supplied format replaces the whole code-to-caption table below, not just a
            ' single entry.
            If Me.UserGetFormattedValue("Term1InvoiceLineID_SourceType", s) = False Then
                ' Select Case matches by value, so the Case lines need not be in numeric order.
                ' Codes not listed, such as 7, 14 or 22, give empty text.
                Select Case Term1InvoiceLineID_SourceType
                    ' These captions are literal English and never pass through XperiosLanguage,
                    ' so they do not follow the language setting the labels use.
                    Case 0 : s = "Manual"
                    Case 1 : s = "Tuition Charge"
                    Case 11 : s = "Audition"
                    Case 12 : s = "Event Charge"
                    Case 13 : s = "Study Charge"
                    Case 15 : s = "Exam Session Charge"
                    Case 16 : s = "Group Membership Extra"
                    Case 17 : s = "Event Extra"
                    Case 18 : s = "Exam Session Accompanist"
                    Case 19 : s = "Delivery Charge"
                    Case 2 : s = "Group Membership"
                    Case 20 : s = "Exam Certificate Cost"
                    Case 21 : s = "Resource Purchase"
                    Case 3 : s = "Hire Charge"
                    Case 4 : s = "School Contract"
                    Case 5 : s = "Tuition Subsidy"
                    Case 6 : s = "Hire Subsidy"
                    Case Else : s = ""
                End Select
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_Label As String
        Get
            'Check for Language Key.
            Dim s As String = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_SourceType", s) = False Then s = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            Return s
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_SourceType_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_SourceType")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The source type follows the code fields rather than the amounts: shown in
                    ' Add and Edit whatever its value, and hidden by default in View.
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Add Then Return True
                    If Me.ViewMode = XperiosEnums.tblFormViewModesEnum.Edit Then Return True
                    Return False
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This flag is keyed by the source type name Manual and does not depend on the view mode or
    ''' the current value. With no user-code rule it is always True, so only a Hide turns it off.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_Manual")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Same rule as the Manual flag, keyed Term1InvoiceLineID_SourceType_TuitionCharge.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_TuitionCharge")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Same rule as the Manual flag, keyed Term1InvoiceLineID_SourceType_Audition.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_Audition")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Same rule as the Manual flag, keyed Term1InvoiceLineID_SourceType_EventCharge.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_EventCharge")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Same rule as the Manual flag, keyed Term1InvoiceLineID_SourceType_StudyCharge.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_StudyCharge")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Same rule as the Manual flag, keyed Term1InvoiceLineID_SourceType_ExamSessionCharge.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamSessionCharge")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Same rule as the Manual flag, keyed Term1InvoiceLineID_SourceType_GroupMembershipExtra.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_GroupMembershipExtra")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Same rule as the Manual flag, keyed Term1InvoiceLineID_SourceType_EventExtra.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_EventExtra")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Same rule as the Manual flag, keyed Term1InvoiceLineID_SourceType_ExamSessionAccompanist.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region 'Form Action Defaults
End Class
