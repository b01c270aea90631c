' Exposes, for a purchase screen, read-only fields of an invoice line reached through the
' Term5InvoiceLineID_DLInvoiceLineLK lookup, mostly as groups of value, formatted text, label and
' visibility properties. Value getters return a fixed placeholder in design mode; otherwise they
' read the matching member of the lookup, and give zero or Nothing when no lookup is loaded.
' Formatted and label getters first let the hooks UserGetFormattedValue and UserGetLabelDsc fill
' the text through their ByRef argument, and build a default only when the hook returns False.
' Visibility getters let UserCodeCheckVisibility force Hide or Show. When it reports Notspecified,
' View mode hides a field whose value is empty, while other modes show it. No state is kept here,
' so each value getter re-reads the lookup and follows whatever the lookup holds at the moment of
' the call.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Proxy
Imports Tortenix.Xperios.ViewModels.ifaces

Partial Public Class PurchaseViewModel

#Region " Properties "

    ''' <summary>
    ''' Visibility of the VAT code field. Unlike the other Visible getters here, it never inspects a
    ''' value before deciding.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_VATCode_Visible As Boolean
        Get
            Dim result As Boolean
            ' The hook's answer is checked before anything else, so a user rule of Hide or Show
            ' overrides the view mode completely. The string passed is a literal, so renaming the
            ' property leaves the hook still keyed by this text.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' Both branches below assign True, so with no user rule the field shows in View
                ' mode and in every other mode alike.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        result = True
                    Else
                        result = True
                    End If
                ' Any enum value besides the three handled falls back to hidden. An enum member
                ' added later therefore hides this field until a case is written for it.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the table and column of the value. The getter itself reads only the
    ''' loaded lookup and never queries that table.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term5InvoiceLineID_VATRate As Decimal
        Get
            Dim result As Decimal
            ' In the designer no lookup exists, so a non-zero placeholder of 1 is returned. As a
            ' result, the matching Visible getter shows the field when View mode is previewed.
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                ' The lookup is read once into a local, so the null check and the member read act
                ' on the same object even if the property would return a different one on a second
                ' read.
                Dim lookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                ' With no invoice line loaded the rate reads as 0, which the Visible getter treats
                ' as empty in View mode.
                If lookup Is Nothing Then
                    result = 0D
                Else
                    result = lookup.VATRate
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Display text for the VAT rate. Unlike the money fields below, it carries no currency symbol.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_VATRate_Formatted As String
        Get
            Dim result As String = ""
            ' The hook writes into result through its ByRef argument and returns True when it
            ' supplied the text. Only on False is the default string built, and only then is the
            ' rate getter evaluated.
            If Not UserGetFormattedValue("Term5InvoiceLineID_VATRate", result) Then
                ' Plain "{0}" keeps the decimal's stored scale, so a rate held as 20.00 prints
                ' "20.00" and one held as 17.5 prints "17.5". Separators still follow the current
                ' culture.
                result = String.Format("{0}", Term5InvoiceLineID_VATRate)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the VAT rate column, overridable per user through the label hook.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_VATRate_Label As String
        Get
            Dim result As String = ""
            ' A True return keeps the hook's text as it is and skips the language lookup entirely.
            If Not UserGetLabelDsc("Term5InvoiceLineID_VATRate", result) Then
                ' The first argument is the language key and the second a display text. Here both
                ' are "VATRate", while several labels below pass a spaced text such as "Subsidy
                ' Amt".
                result = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' VAT rate visibility. In View mode with no user rule, a zero rate is hidden.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_VATRate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' The rate getter runs only on this branch, so Hide or Show answers never touch
                ' the lookup.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Worked trace: in View mode with no rule, a rate of 0 (including the
                        ' no-lookup case) hides the field. A rate of 5, or even -5, shows it,
                        ' since only exact zero counts as empty.
                        If Term5InvoiceLineID_VATRate = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        ' Outside View mode the field stays visible even at zero, so an empty
                        ' value is still shown while editing.
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Cost of the loaded invoice line. It is 0 when none is loaded and 1 in the designer.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term5InvoiceLineID_Cost As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                ' Same single read of the lookup as the rate getter, so both stay consistent for
                ' one lookup instance.
                Dim lookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    result = 0D
                Else
                    result = lookup.Cost
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the cost, used when no user formatting applies.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Cost_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_Cost", result) Then
                ' The "c" specifier takes symbol, grouping and decimals from the current culture.
                ' For example, 1234.5 under en-US gives "$1,234.50".
                result = String.Format("{0:c}", Term5InvoiceLineID_Cost)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Cost caption, resolved through the label hook before the language table.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Cost_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Cost", result) Then
                result = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Cost visibility follows the same zero-means-empty rule as the VAT rate.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Cost_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Decimal equality ignores scale, so a cost stored as 0.00 equals 0D and
                        ' is hidden in View mode.
                        If Term5InvoiceLineID_Cost = 0D Then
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

    ''' <summary>
    ''' Subsidy is a nullable Guid rather than an amount, so emptiness is judged by HasValue and not
    ''' by comparison with zero.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term5InvoiceLineID_Subsidy As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                ' The designer placeholder is a parsed Guid, so HasValue is True and the field
                ' appears in a View-mode preview.
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                ' A missing lookup yields Nothing, which the Visible getter reads as no value and
                ' hides in View mode.
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.Subsidy
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the subsidy reference. Only a label and a visibility flag accompany this Guid
    ''' value here.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Subsidy_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Subsidy", result) Then
                result = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Subsidy visibility. A present Guid shows the field whatever its content.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only a missing Guid hides the field. Any Guid the lookup returns counts
                        ' as present, even one with an unusual value.
                        If Not Term5InvoiceLineID_Subsidy.HasValue Then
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

    ''' <summary>
    ''' Subsidy amount, read separately from the Subsidy reference. The two are never cross-checked
    ''' in this code.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                ' No lookup gives 0 here, whereas the reference getter gives Nothing. The amount
                ' therefore always has a number to format.
                If lookup Is Nothing Then
                    result = 0D
                Else
                    result = lookup.SubsidyAmt
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Formatted subsidy amount, with a currency default when the hook declines.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_SubsidyAmt", result) Then
                ' Under en-GB, for instance, 250 formats as "£250.00". The text changes with the
                ' thread culture, not with the invoice.
                result = String.Format("{0:c}", Term5InvoiceLineID_SubsidyAmt)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Subsidy amount caption.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_SubsidyAmt", result) Then
                ' The key has no space but the display text does, so translations are looked up by
                ' "SubsidyAmt".
                result = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Subsidy amount visibility.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A subsidy amount of 0 hides this field in View mode even when a Subsidy
                        ' Guid is present, since each field is judged only by its own value.
                        If Term5InvoiceLineID_SubsidyAmt = 0D Then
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

    ''' <summary>
    ''' Reference to a subsidy transaction line, kept as a nullable Guid on the lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                ' The designer gets the same parsed placeholder as the other Guid fields, so the
                ' preview shows the field.
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    ' The nullable value is copied straight from the lookup, so Nothing on the
                    ' lookup stays Nothing here.
                    result = lookup.SubsidyTransLineID
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the subsidy transaction line reference.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_SubsidyTransLineID", result) Then
                result = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the subsidy transaction line reference.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The field is hidden in View mode when no transaction line is linked,
                        ' which includes the no-lookup case.
                        If Not Term5InvoiceLineID_SubsidyTransLineID.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        ' In other modes it shows even without a link, so an empty reference is
                        ' still visible while editing.
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' First bursary reference on the line. The numeric suffix matches the lookup member read
    ''' below.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1 As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Reading the lookup once per call means a change of lookup between two getter
                ' calls can give values from different lines.
                Dim lookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.Bursary1
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first bursary, display text "Bursary 1".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Bursary1", result) Then
                result = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' First bursary visibility, judged only by whether a Guid is present.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' With no bursary Guid the field hides in View mode, independently of
                        ' Bursary1Amt.
                        If Not Term5InvoiceLineID_Bursary1.HasValue Then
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

    ''' <summary>
    ''' Second bursary reference, read from its own lookup member.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term5InvoiceLineID_Bursary2 As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.Bursary2
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the second bursary.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary2_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Bursary2", result) Then
                result = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Second bursary visibility.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The same HasValue test as the first bursary applies. Nothing on the
                        ' lookup, or no lookup at all, hides the field in View mode.
                        If Not Term5InvoiceLineID_Bursary2.HasValue Then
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

    ''' <summary>
    ''' Amount of the first bursary, 0 when no line is loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    result = 0D
                Else
                    result = lookup.Bursary1Amt
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the first bursary amount.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_Bursary1Amt", result) Then
                ' Negative amounts format with the culture's negative currency pattern, so their
                ' exact text depends on the machine's culture settings.
                result = String.Format("{0:c}", Term5InvoiceLineID_Bursary1Amt)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first bursary amount.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Bursary1Amt", result) Then
                result = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the first bursary amount.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Worked case: Bursary1 present but Bursary1Amt 0 in View mode shows the
                        ' reference and hides the amount.
                        If Term5InvoiceLineID_Bursary1Amt = 0D Then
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

    ''' <summary>
    ''' Amount of the second bursary.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    result = 0D
                Else
                    result = lookup.Bursary2Amt
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the second bursary amount.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_Bursary2Amt", result) Then
                ' The value getter is called only when the hook returns False, so a hook-supplied
                ' text never reads the lookup.
                result = String.Format("{0:c}", Term5InvoiceLineID_Bursary2Amt)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the second bursary amount.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Bursary2Amt", result) Then
                result = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the second bursary amount.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only exact zero hides the amount in View mode. A tiny non-zero such as
                        ' 0.01 still shows.
                        If Term5InvoiceLineID_Bursary2Amt = 0D Then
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

    ''' <summary>
    ''' Remission reference on the invoice line, held as a nullable Guid.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term5InvoiceLineID_Remission As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The lookup is read fresh on each call, since nothing here caches the result.
                Dim lookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.Remission
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the remission reference.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Remission_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Remission", result) Then
                result = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the remission reference.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Remission_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' No remission Guid means hidden in View mode, while Hide or Show from the
                        ' hook still wins first.
                        If Not Term5InvoiceLineID_Remission.HasValue Then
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

    ''' <summary>
    ''' Remission amount, 0 when no lookup is loaded and 1 in the designer.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term5InvoiceLineID_RemissionAmt As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    result = 0D
                Else
                    result = lookup.RemissionAmt
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the remission amount.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_RemissionAmt", result) Then
                ' Under en-US, for example, 99.999 rounds to two currency decimals and prints
                ' "$100.00". The stored value itself is unchanged.
                result = String.Format("{0:c}", Term5InvoiceLineID_RemissionAmt)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the remission amount.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_RemissionAmt", result) Then
                result = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the remission amount.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A remission amount of 0 is hidden in View mode but shown while editing,
                        ' so it can still be seen at zero.
                        If Term5InvoiceLineID_RemissionAmt = 0D Then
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

    ''' <summary>
    ''' Discount code reference, read as a nullable Guid from the lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.DiscountCodeID
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the discount code reference, display text "Discount Code ID".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_DiscountCodeID", result) Then
                result = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the discount code reference.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The field is hidden in View mode when no discount code is linked.
                        If Not Term5InvoiceLineID_DiscountCodeID.HasValue Then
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

    ''' <summary>
    ''' Amount attached to the discount code.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    result = 0D
                Else
                    result = lookup.DiscountCodeAmt
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the discount code amount.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_DiscountCodeAmt", result) Then
                result = String.Format("{0:c}", Term5InvoiceLineID_DiscountCodeAmt)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the discount code amount.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_DiscountCodeAmt", result) Then
                result = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the discount code amount.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The amount is judged separately from the code reference, so a linked
                        ' code with a 0 amount hides only the amount in View mode.
                        If Term5InvoiceLineID_DiscountCodeAmt = 0D Then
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

    ''' <summary>
    ''' Free-text discount description. The attribute carries a maximum length of 255, which this
    ''' read-only getter does not enforce.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term5InvoiceLineID_DiscountDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' A readable placeholder lets designers preview text layout without a loaded line.
                result = "(DiscountDsc Value)"
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    ' With no lookup the description is Nothing rather than an empty string.
                    result = Nothing
                Else
                    result = lookup.DiscountDsc
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the description. The key "DiscountDsc" maps to the display text "Discount".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_DiscountDsc", result) Then
                result = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the discount description.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, comparing with "" treats Nothing as empty, so both a
                        ' missing lookup and an empty description hide the field. A lone space is
                        ' not empty and shows.
                        If Term5InvoiceLineID_DiscountDsc = "" Then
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

    ''' <summary>
    ''' Sibling discount amount on the line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    result = 0D
                Else
                    result = lookup.SiblingDiscount
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the sibling discount.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_SiblingDiscount", result) Then
                ' The default format ignores the field's sign, so a discount stored as a positive
                ' number prints as positive currency.
                result = String.Format("{0:c}", Term5InvoiceLineID_SiblingDiscount)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the sibling discount.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_SiblingDiscount", result) Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the sibling discount.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero sibling discount is hidden in View mode, which also covers the
                        ' case where no line is loaded.
                        If Term5InvoiceLineID_SiblingDiscount = 0D Then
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

    ''' <summary>
    ''' Multiple-discount amount on the line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    result = 0D
                Else
                    result = lookup.MultiDiscount
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the multiple discount.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_MultiDiscount", result) Then
                result = String.Format("{0:c}", Term5InvoiceLineID_MultiDiscount)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the multiple discount.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_MultiDiscount", result) Then
                result = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the multiple discount.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The same zero test as the other amounts applies. A design-mode value of
                        ' 1 makes it visible in a View-mode preview.
                        If Term5InvoiceLineID_MultiDiscount = 0D Then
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

    ''' <summary>
    ''' Overall discount amount of the invoice line. It is read directly and is not summed from the
    ''' sibling, multiple or code discounts above.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term5InvoiceLineID_Discount As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                Dim lookup As LKDLInvoiceLineViewModel = Term5InvoiceLineID_DLInvoiceLineLK
                If lookup Is Nothing Then
                    result = 0D
                Else
                    result = lookup.Discount
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the overall discount, with the user hook taking priority over the
    ''' culture-based default.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Discount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_Discount", result) Then
                ' For example, a discount of 15 under en-GB gives "£15.00". The getter reads the
                ' lookup again through the value property on every call.
                result = String.Format("{0:c}", Term5InvoiceLineID_Discount)
            End If
            Return result
        End Get
    End Property
#End Region
End Class
