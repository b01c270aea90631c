' Exposes the fields of the related invoice line, reached through
' Term6InvoiceLineID_DLInvoiceLineLK, as read-only values that a hire view can bind to. Each field
' has a raw value member and a label, and most also have a formatted string and a visibility flag.
' The formatted and visibility members call the value member on every read rather than caching it,
' so each access resolves the invoice line again. Formatting, labels and visibility first ask
' per-field user hooks keyed by a literal property name, and fall back to built-in defaults only
' when the hook declines. In design mode the value members return fixed placeholders instead of
' reading the invoice line.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.ViewModels.XperiosLanguage

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region "Property : Term6InvoiceLineID_MultiDiscountValue"

    ''' <summary>
    ''' Obtains the formatted value for Term6InvoiceLineID_MultiDiscountValue.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            ' tmpMember starts empty and is handed to the hook, which fills it when it takes over
            ' formatting; the default below overwrites it only when the hook returns False.
            Dim tmpMember As String = ""
            ' The key is the literal property name written as a string, not derived from the
            ' property, so renaming one does not rename the other.
            If UserGetFormattedValue("Term6InvoiceLineID_MultiDiscountValue", tmpMember) = False Then
                ' The plain {0} format adds no currency symbol, unlike the {0:c} used for the
                ' money fields in this file.
                tmpMember = String.Format("{0}", Term6InvoiceLineID_MultiDiscountValue)
            End If
            Return tmpMember
        End Get
    End Property

    ''' <summary>
    ''' Obtains the label for Term6InvoiceLineID_MultiDiscountValue.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountValue_Label As String
        Get
            Dim tmpMember As String = ""
            ' The label hook gets first say; otherwise GetLanguageString is called with a resource
            ' key and an English fallback text.
            If UserGetLabelDsc("Term6InvoiceLineID_MultiDiscountValue", tmpMember) = False Then
                tmpMember = GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return tmpMember
        End Get
    End Property

    ''' <summary>
    ''' Obtains the visibility status of the Column Term6InvoiceLineID_MultiDiscountValue.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get
            ' Three-way decision: the user hook can force the column hidden or shown, and
            ' UseDefault applies the built-in rule, which depends on the current ViewMode.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_MultiDiscountValue")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.Grid
                            ' Comparing with 0 means any non-zero value, negative included, keeps
                            ' the column in the grid, while a zero value removes it; outside grid
                            ' view the value is not checked at all.
                            If Term6InvoiceLineID_MultiDiscountValue = 0 Then
                                Return False
                            End If
                            Return True

                        Case Else
                            Return True
                    End Select

            End Select
            ' Reached only when the hook returns a value outside the three handled cases, in which
            ' case the column is hidden.
            Return False
        End Get
    End Property

#End Region

#Region "Property : Term6InvoiceLineID_MultiDiscount"

    ''' <summary>
    ''' Obtains the value for Term6InvoiceLineID_MultiDiscount property.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount As Decimal
        Get
            ' Design mode returns 1 rather than 0, so the designer shows a non-zero currency
            ' amount and the grid rule, which hides zeros, keeps the column visible.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1D

            ' The lookup is read once into a local so the null test and the field read use the
            ' same object instead of evaluating Term6InvoiceLineID_DLInvoiceLineLK twice.
            Dim tmpModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' In a Decimal property Return Nothing yields 0D, so callers such as the formatted and
            ' visibility members cannot tell a missing invoice line from a stored zero.
            If tmpModel Is Nothing Then Return Nothing

            Return tmpModel.MultiDiscount
        End Get
    End Property

    ''' <summary>
    ''' Obtains the formatted value for Term6InvoiceLineID_MultiDiscount.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim tmpMember As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_MultiDiscount", tmpMember) = False Then
                ' {0:c} formats as currency in the current culture; with no invoice line the value
                ' is 0D, so the text shows a zero amount rather than an empty string.
                tmpMember = String.Format("{0:c}", Term6InvoiceLineID_MultiDiscount)
            End If
            Return tmpMember
        End Get
    End Property

    ''' <summary>
    ''' Obtains the label for Term6InvoiceLineID_MultiDiscount.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim tmpMember As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_MultiDiscount", tmpMember) = False Then
                ' Key and fallback text follow the same pattern as the other labels: a compact key
                ' and a spaced English fallback.
                tmpMember = GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return tmpMember
        End Get
    End Property

    ''' <summary>
    ''' Obtains the visibility status of the Column Term6InvoiceLineID_MultiDiscount.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            ' Same decision as the other columns, with the hook keyed by this property's own name.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_MultiDiscount")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.Grid
                            ' With no invoice line the value is 0D, so the column drops out of the
                            ' grid; in any other view mode it stays visible and shows a zero
                            ' amount.
                            If Term6InvoiceLineID_MultiDiscount = 0 Then
                                Return False
                            End If
                            Return True

                        Case Else
                            Return True
                    End Select

            End Select
            ' An unhandled hook result hides the column, as for the other fields.
            Return False
        End Get
    End Property

#End Region

#Region "Property : Term6InvoiceLineID_Discount"

    ''' <summary>
    ''' Obtains the value for Term6InvoiceLineID_Discount property.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term6InvoiceLineID_Discount As Decimal
        Get
            ' Same design-mode placeholder as the other decimal fields, keeping this column
            ' visible in the designer's grid.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1D

            Dim tmpModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' A missing invoice line gives 0D here as well, so the Discount column is hidden in
            ' grid view and formats as a zero amount.
            If tmpModel Is Nothing Then Return Nothing

            Return tmpModel.Discount
        End Get
    End Property

    ''' <summary>
    ''' Obtains the formatted value for Term6InvoiceLineID_Discount.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Discount_Formatted As String
        Get
            Dim tmpMember As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_Discount", tmpMember) = False Then
                ' Example: a Discount of 2.5 becomes 2.5 written with the current culture's
                ' currency symbol and its currency decimals.
                tmpMember = String.Format("{0:c}", Term6InvoiceLineID_Discount)
            End If
            Return tmpMember
        End Get
    End Property

    ''' <summary>
    ''' Obtains the label for Term6InvoiceLineID_Discount.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Discount_Label As String
        Get
            Dim tmpMember As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Discount", tmpMember) = False Then
                ' Key and fallback text are the same single word here.
                tmpMember = GetLanguageString("Discount", "Discount")
            End If
            Return tmpMember
        End Get
    End Property

    ''' <summary>
    ''' Obtains the visibility status of the Column Term6InvoiceLineID_Discount.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Discount")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.Grid
                            ' Hides the column in grid view for both a zero discount and a missing
                            ' invoice line.
                            If Term6InvoiceLineID_Discount = 0 Then
                                Return False
                            End If
                            Return True

                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Property : Term6InvoiceLineID_GoodsValue"

    ''' <summary>
    ''' Obtains the value for Term6InvoiceLineID_GoodsValue property.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term6InvoiceLineID_GoodsValue As Decimal
        Get
            ' Placeholder 1 so the goods amount is visible and non-zero while designing.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1D

            Dim tmpModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' A missing invoice line gives 0D, which the grid rule below treats as nothing to
            ' show.
            If tmpModel Is Nothing Then Return Nothing

            Return tmpModel.GoodsValue
        End Get
    End Property

    ''' <summary>
    ''' Obtains the formatted value for Term6InvoiceLineID_GoodsValue.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim tmpMember As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_GoodsValue", tmpMember) = False Then
                ' Currency formatting in the current culture, the same as Discount and VATValue.
                tmpMember = String.Format("{0:c}", Term6InvoiceLineID_GoodsValue)
            End If
            Return tmpMember
        End Get
    End Property

    ''' <summary>
    ''' Obtains the label for Term6InvoiceLineID_GoodsValue.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_GoodsValue_Label As String
        Get
            Dim tmpMember As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_GoodsValue", tmpMember) = False Then
                ' Fallback text is spaced while the key is not, matching most labels here.
                tmpMember = GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return tmpMember
        End Get
    End Property

    ''' <summary>
    ''' Obtains the visibility status of the Column Term6InvoiceLineID_GoodsValue.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_GoodsValue")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.Grid
                            ' A zero goods value or a missing invoice line hides the column in the
                            ' grid; other view modes always show it.
                            If Term6InvoiceLineID_GoodsValue = 0 Then
                                Return False
                            End If
                            Return True

                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Property : Term6InvoiceLineID_VATValue"

    ''' <summary>
    ''' Obtains the value for Term6InvoiceLineID_VATValue property.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term6InvoiceLineID_VATValue As Decimal
        Get
            ' Placeholder 1 so the VAT column is visible and non-zero while designing.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1D

            Dim tmpModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' A missing invoice line gives 0D, so VAT formats as a zero amount and is hidden in
            ' grid view.
            If tmpModel Is Nothing Then Return Nothing

            Return tmpModel.VATValue
        End Get
    End Property

    ''' <summary>
    ''' Obtains the formatted value for Term6InvoiceLineID_VATValue.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_VATValue_Formatted As String
        Get
            Dim tmpMember As String = ""
            If UserGetFormattedValue("Term6InvoiceLineID_VATValue", tmpMember) = False Then
                ' Currency formatting in the current culture, the same as the other money fields.
                tmpMember = String.Format("{0:c}", Term6InvoiceLineID_VATValue)
            End If
            Return tmpMember
        End Get
    End Property

    ''' <summary>
    ''' Obtains the label for Term6InvoiceLineID_VATValue.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_VATValue_Label As String
        Get
            Dim tmpMember As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_VATValue", tmpMember) = False Then
                ' Key and fallback text are both the unspaced word VATValue.
                tmpMember = GetLanguageString("VATValue", "VATValue")
            End If
            Return tmpMember
        End Get
    End Property

    ''' <summary>
    ''' Obtains the visibility status of the Column Term6InvoiceLineID_VATValue.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_VATValue")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.Grid
                            ' Zero VAT, or no invoice line at all, hides the column in grid view.
                            If Term6InvoiceLineID_VATValue = 0 Then
                                Return False
                            End If
                            Return True

                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Property : Term6InvoiceLineID_Narrative"

    ''' <summary>
    ''' Obtains the value for Term6InvoiceLineID_Narrative property.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property Term6InvoiceLineID_Narrative As String
        Get
            ' A non-empty placeholder string, so the grid rule below keeps the Narrative column
            ' visible in the designer.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(Narrative Value)"

            Dim tmpModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' For a String, Return Nothing gives a null reference, not an empty string, so binding
            ' code may receive Nothing when no invoice line is linked.
            If tmpModel Is Nothing Then Return Nothing

            ' Narrative has no formatted member; the raw string is what gets displayed.
            Return tmpModel.Narrative
        End Get
    End Property

    ''' <summary>
    ''' Obtains the label for Term6InvoiceLineID_Narrative.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Narrative_Label As String
        Get
            Dim tmpMember As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_Narrative", tmpMember) = False Then
                ' Key and fallback text are the same word here.
                tmpMember = GetLanguageString("Narrative", "Narrative")
            End If
            Return tmpMember
        End Get
    End Property

    ''' <summary>
    ''' Obtains the visibility status of the Column Term6InvoiceLineID_Narrative.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Narrative")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.Grid
                            ' VB's = on strings treats Nothing as equal to "", so both a missing
                            ' invoice line and an empty narrative hide the column in grid view
                            ' without a separate null check.
                            If Term6InvoiceLineID_Narrative = "" Then
                                Return False
                            End If
                            'Maximum Length : 255
                            Return True

                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Property : Term6InvoiceLineID_LedgerCode"

    ''' <summary>
    ''' Obtains the value for Term6InvoiceLineID_LedgerCode property.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term6InvoiceLineID_LedgerCode As Guid
        Get
            ' Design mode returns a fixed parsed Guid; no visibility test depends on it, because
            ' LedgerCode is always shown under UseDefault.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim tmpModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' For the non-nullable Guid, Return Nothing gives the default Guid value, so callers
            ' still get a Guid rather than null when no invoice line is linked.
            If tmpModel Is Nothing Then Return Nothing

            Return tmpModel.LedgerCode
        End Get
    End Property

    ''' <summary>
    ''' Obtains the label for Term6InvoiceLineID_LedgerCode.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_LedgerCode_Label As String
        Get
            Dim tmpMember As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_LedgerCode", tmpMember) = False Then
                tmpMember = GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return tmpMember
        End Get
    End Property

    ''' <summary>
    ''' Obtains the visibility status of the Column Term6InvoiceLineID_LedgerCode.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            ' Only the hook can hide this column; under UseDefault both the grid and the non-grid
            ' branch return True whatever the value is.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_LedgerCode")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.Grid

                            ' No value test is applied in grid view, unlike the money and text
                            ' fields.
                            Return True

                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Property : Term6InvoiceLineID_ServiceType"

    ''' <summary>
    ''' Obtains the value for Term6InvoiceLineID_ServiceType property.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term6InvoiceLineID_ServiceType As Guid
        Get
            ' Fixed parsed Guid placeholder in design mode, as for LedgerCode.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim tmpModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' Non-nullable Guid, so Return Nothing yields the default Guid rather than null.
            If tmpModel Is Nothing Then Return Nothing

            Return tmpModel.ServiceType
        End Get
    End Property

    ''' <summary>
    ''' Obtains the label for Term6InvoiceLineID_ServiceType.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_ServiceType_Label As String
        Get
            Dim tmpMember As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_ServiceType", tmpMember) = False Then
                tmpMember = GetLanguageString("ServiceType", "Service Type")
            End If
            Return tmpMember
        End Get
    End Property

    ''' <summary>
    ''' Obtains the visibility status of the Column Term6InvoiceLineID_ServiceType.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_ServiceType_Visible As Boolean
        Get
            ' As with LedgerCode, ServiceType is shown in every view mode unless the hook forces
            ' it hidden.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_ServiceType")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.Grid

                            Return True

                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Property : Term6InvoiceLineID_SourceType"

    ''' <summary>
    ''' Obtains the value for Term6InvoiceLineID_SourceType property.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term6InvoiceLineID_SourceType As Byte
        Get
            ' Design mode uses 0, which the formatted member below turns into Manual.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 0

            Dim tmpModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' Return Nothing for a Byte gives 0, so a missing invoice line also formats as Manual
            ' rather than as an empty string.
            If tmpModel Is Nothing Then Return Nothing

            Return tmpModel.SourceType
        End Get
    End Property

    ''' <summary>
    ''' Obtains the formatted value for Term6InvoiceLineID_SourceType.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Formatted As String
        Get
            Dim tmpMember As String = ""
            ' When the hook declines, the byte code is translated by the literal table below;
            ' these texts do not pass through GetLanguageString.
            If UserGetFormattedValue("Term6InvoiceLineID_SourceType", tmpMember) = False Then
                ' Example: code 3 gives Hire Charge and code 12 gives Event Charge; a code not
                ' listed, such as 7 or 14, falls to Case Else and yields an empty string.
                Select Case Term6InvoiceLineID_SourceType
                    Case 0 : tmpMember = "Manual"
                    Case 1 : tmpMember = "Tuition Charge"
                    Case 11 : tmpMember = "Audition"
                    Case 12 : tmpMember = "Event Charge"
                    Case 13 : tmpMember = "Study Charge"
                    Case 15 : tmpMember = "Exam Session Charge"
                    Case 16 : tmpMember = "Group Membership Extra"
                    Case 17 : tmpMember = "Event Extra"
                    Case 18 : tmpMember = "Exam Session Accompanist"
                    Case 19 : tmpMember = "Delivery Charge"
                    Case 2 : tmpMember = "Group Membership"
                    Case 3 : tmpMember = "Hire Charge"
                    Case 4 : tmpMember = "School Contract"
                    Case 5 : tmpMember = "Tuition Subsidy"
                    Case 6 : tmpMember = "Hire Subsidy"
                    ' Each Case is an exact match, so the cases do not need to be in numeric
                    ' order; any code missing from this list displays as blank.
                    Case Else : tmpMember = ""
                End Select
            End If
            Return tmpMember
        End Get
    End Property

    ''' <summary>
    ''' Obtains the label for Term6InvoiceLineID_SourceType.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Label As String
        Get
            Dim tmpMember As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_SourceType", tmpMember) = False Then
                ' Label lookup follows the same hook-then-language pattern as the other fields.
                tmpMember = GetLanguageString("SourceType", "Source Type")
            End If
            Return tmpMember
        End Get
    End Property

    ''' <summary>
    ''' Obtains the visibility status of the Column Term6InvoiceLineID_SourceType.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Visible As Boolean
        Get
            ' SourceType is never hidden by value: under UseDefault both branches return True, so
            ' only the hook can remove it.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.Grid

                            Return True

                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

#Region "    Drop Down Members"

    ''' <summary>
    ''' Per-option visibility for the SourceType drop-down: each of the 15 options matches one code
    ''' in the formatted table and has its own hook key, made of the field name plus the option
    ''' name. Under UseDefault every option is shown, with no ViewMode check.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_Manual")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Return True

            End Select
            ' Only a hook result outside the three handled cases hides an option by default.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Controls the Tuition Charge option, code 1 in the formatted table, through its own hook key.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_TuitionCharge")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Controls the Audition option, code 11 in the formatted table.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_Audition")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Controls the Event Charge option, code 12 in the formatted table.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_EventCharge")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Return True

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_StudyCharge")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Controls the Exam Session Charge option, code 15 in the formatted table.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ExamSessionCharge")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Return True

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_GroupMembershipExtra")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Return True

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_EventExtra")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Controls the Exam Session Accompanist option, code 18 in the formatted table.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Return True

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_DeliveryCharge")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Controls the Group Membership option, code 2 in the formatted table.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_GroupMembership")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Controls the Hire Charge option, code 3 in the formatted table.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_HireCharge")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Return True

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_SchoolContract")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Return True

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Term6InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_TuitionSubsidy")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Controls the Hire Subsidy option, code 6 in the formatted table.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_HireSubsidy")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Return True

            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "Property : Term6InvoiceLineID_SourceID"

    ''' <summary>
    ''' Obtains the value for Term6InvoiceLineID_SourceID property.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term6InvoiceLineID_SourceID As Guid?
        Get
            ' The design-mode placeholder is a non-null Guid, so the grid rule below keeps
            ' SourceID visible in the designer.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim tmpModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' Guid? is nullable, so here Return Nothing really means no value, unlike the
            ' non-nullable Guid fields above.
            If tmpModel Is Nothing Then Return Nothing

            Return tmpModel.SourceID
        End Get
    End Property

    ''' <summary>
    ''' Obtains the label for Term6InvoiceLineID_SourceID.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceID_Label As String
        Get
            Dim tmpMember As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_SourceID", tmpMember) = False Then
                ' The fallback label text spells the key with a space before ID.
                tmpMember = GetLanguageString("SourceID", "Source ID")
            End If
            Return tmpMember
        End Get
    End Property

    ''' <summary>
    ''' Obtains the visibility status of the Column Term6InvoiceLineID_SourceID.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceID")
                Case CheckVisibilityEnum.ForcedHidden
                    Return False

                Case CheckVisibilityEnum.ForcedVisible
                    Return True

                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.Grid
                            ' Is Nothing on the nullable Guid is true both when the invoice line
                            ' is missing and when SourceID itself has no value; either way the
                            ' column is hidden in the grid.
                            If Term6InvoiceLineID_SourceID Is Nothing Then
                                Return False
                            End If
                            Return True

                        Case Else
                            Return True
                    End Select

            End Select
            ' An unhandled hook result hides the column, as elsewhere.
            Return False
        End Get
    End Property

#End Region

#Region "Property : Term6InvoiceLineID_ActivityRate"

    ''' <summary>
    ''' Obtains the value for Term6InvoiceLineID_ActivityRate property.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term6InvoiceLineID_ActivityRate As Guid?
        Get
            ' Non-null design-mode placeholder for the nullable ActivityRate Guid.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim tmpModel = Me.Term6InvoiceLineID_DLInvoiceLineLK
            ' As with SourceID, a missing invoice line gives a null Guid? rather than a default
            ' Guid.
            If tmpModel Is Nothing Then Return Nothing

            Return tmpModel.ActivityRate
        End Get
    End Property

    ''' <summary>
    ''' Obtains the label for Term6InvoiceLineID_ActivityRate.
    ''' </summary>
    Public ReadOnly Property Term6InvoiceLineID_ActivityRate_Label As String
        Get
            Dim tmpMember As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID_ActivityRate", tmpMember) = False Then
                ' Label only: ActivityRate goes through the same hook-then-language lookup with a
                ' spaced fallback text.
                tmpMember = GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return tmpMember
        End Get
    End Property

#End Region

End Class
