Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel

#Region " Term5InvoiceLineID Properties "


    ''' <summary>
    ''' Visibility rule shared by the _Visible getters in this class: a Hide or Show from
    ''' UserCodeCheckVisibility always wins over mode and value. Only Notspecified falls through to
    ''' the default. Here that default hides the description in View mode when it is empty, and
    ''' shows it in every other mode.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_CalculationDsc_Visible As Boolean
        Get
            ' Check user code.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_CalculationDsc")
                ' The user-code answer is checked before any mode or value test. An override can
                ' therefore show an empty field in View mode, or hide a filled one in Edit or
                ' Create.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' Don't show.
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Show.
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Don't override so do our default.
                    ' Standard viewing, show the user either way.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Reading, only show if value is not empty.
                        If Term5InvoiceLineID_CalculationDsc = "" Then
                            ' VB string "=" treats Nothing as equal to "", so a missing
                            ' description is hidden the same way as an empty one.
                            Return False
                        End If
                    End If
                    ' Show the value.
                    Return True
                ' Any CheckVisibilityEnum value not matched above hides the field. A member added
                ' to the enum later stays hidden until a case here handles it.
                Case Else
                    ' Don't show.
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region " Term6InvoiceLineID Properties "

    ''' <summary>
    ''' Field [TransID] of the underlying LK Foreign Key Lookup on Term6InvoiceLineID in table tblDLInvoiceLine.
    ''' This will also trigger a load if not already loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property [Term6InvoiceLineID_TransID] As Guid
        Get
            ' Are we in design mode?
            If Bootstrapper.IsDesignMode Then
                ' In the designer the lookup is never touched, and a fixed sample is returned so
                ' the field can render without data.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Give me the underlying value, no other processing.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.TransID
            End If
        End Get
    End Property

    ''' <summary>
    ''' A label from user code wins. Otherwise the text comes from XperiosLanguage under the key
    ''' "TransID".
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_TransID_Label] As String
        Get
            ' Starts as "" and is kept only when UserGetLabelDsc returns True, so the hook must
            ' fill it in that case. On False, the language lookup replaces it.
            Dim label As String = ""
            ' Try to get user code label value first.
            If Not UserGetLabelDsc("Term6InvoiceLineID_TransID", label) Then
                ' For Enterpise Edition: XperiosLanguage.
                label = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Check whether column Term6InvoiceLineID_TransID should be visible to the user.
    ''' </summary>
    ''' <returns>Return true if yes, otherwise false.</returns>
    Public ReadOnly Property [Term6InvoiceLineID_TransID_Visible] As Boolean
        Get
            ' Check user code.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' Don't show.
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Show.
                    Return True
                ' With no override, TransID is shown in every view mode, Create included. It is
                ' never hidden for being empty, unlike most fields below.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Don't override so do our default.
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Create Then
                        Return True
                    Else
                        Return True
                    End If
                ' Same fallback as the other getters: an unknown visibility value hides the field.
                Case Else
                    ' Don't show.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Field [TransLineNo] of the underlying LK Foreign Key Lookup on Term6InvoiceLineID in table tblDLInvoiceLine.
    ''' This will also trigger a load if not already loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property [Term6InvoiceLineID_TransLineNo] As Integer
        Get
            ' Are we in design mode?
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample 1 is nonzero, so the View-mode zero check in the _Visible
                ' getter leaves this field shown in the designer.
                Return 1
            Else
                ' Give me the underlying value, no other processing.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.TransLineNo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same label rule as TransID, under the key "TransLineNo".
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_TransLineNo_Label] As String
        Get
            Dim label As String = ""
            ' Try to get user code label value first.
            If Not UserGetLabelDsc("Term6InvoiceLineID_TransLineNo", label) Then
                ' For Enterpise Edition: XperiosLanguage.
                label = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Check whether column Term6InvoiceLineID_TransLineNo should be visible to the user.
    ''' </summary>
    ''' <returns>Return true if yes, otherwise false.</returns>
    Public ReadOnly Property [Term6InvoiceLineID_TransLineNo_Visible] As Boolean
        Get
            ' Check user code.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' Don't show.
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Show.
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Don't override so do our default.
                    ' Standard viewing, show the user either way.
                    ' Hide empty field only when in view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as empty. A line number of 0 is hidden in View mode but
                        ' still shown in Edit and Create.
                        If Term6InvoiceLineID_TransLineNo = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    ' Don't show.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Field [VATCode] of the underlying LK Foreign Key Lookup on Term6InvoiceLineID in table tblDLInvoiceLine.
    ''' This will also trigger a load if not already loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property [Term6InvoiceLineID_VATCode] As Guid
        Get
            ' Are we in design mode?
            If Bootstrapper.IsDesignMode Then
                ' Designer sample only; the lookup row is not read here.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Give me the underlying value, no other processing.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.VATCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same label rule, under the key "VATCode".
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_VATCode_Label] As String
        Get
            Dim label As String = ""
            ' Try to get user code label value first.
            If Not UserGetLabelDsc("Term6InvoiceLineID_VATCode", label) Then
                ' For Enterpise Edition: XperiosLanguage.
                label = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Check whether column Term6InvoiceLineID_VATCode should be visible to the user.
    ''' </summary>
    ''' <returns>Return true if yes, otherwise false.</returns>
    Public ReadOnly Property [Term6InvoiceLineID_VATCode_Visible] As Boolean
        Get
            ' Check user code.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' Don't show.
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Show.
                    Return True
                ' With no override, VATCode is shown in every mode, so even an unset code appears
                ' in View mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Don't override so do our default.
                    ' Standard viewing, show the user either way.
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Create Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    ' Don't show.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Field [VATRate] of the underlying LK Foreign Key Lookup on Term6InvoiceLineID in table tblDLInvoiceLine.
    ''' This will also trigger a load if not already loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property [Term6InvoiceLineID_VATRate] As Decimal
        Get
            ' Are we in design mode?
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample 1.0 is nonzero, so the View-mode zero check keeps VATRate
                ' visible in the designer.
                Return 1.0
            Else
                ' Give me the underlying value, no other processing.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.VATRate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted view of the value for Term6InvoiceLineID_VATRate.
    ''' You can use this in a DataGridTextColumn by binding to path Term6InvoiceLineID_VATRate_Formatted.
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_VATRate_Formatted] As String
        Get
            ' The user-code formatter is tried first. Only when it returns False is the rate
            ' formatted here.
            Dim formatted As String = ""
            ' Try to get user code formatted value first.
            If Not UserGetFormattedValue("Term6InvoiceLineID_VATRate", formatted) Then
                ' No format specifier, so the decimal prints in general form with the current
                ' culture's separator and its stored scale. For example, 20.00 gives "20.00" and
                ' 0.2 gives "0.2". No currency symbol or percent sign is added.
                formatted = String.Format("{0}",
                                         Term6InvoiceLineID_VATRate)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Same label rule, under the key "VATRate".
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_VATRate_Label] As String
        Get
            Dim label As String = ""
            ' Try to get user code label value first.
            If Not UserGetLabelDsc("Term6InvoiceLineID_VATRate", label) Then
                ' For Enterpise Edition: XperiosLanguage.
                label = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Check whether column Term6InvoiceLineID_VATRate should be visible to the user.
    ''' </summary>
    ''' <returns>Return true if yes, otherwise false.</returns>
    Public ReadOnly Property [Term6InvoiceLineID_VATRate_Visible] As Boolean
        Get
            ' Check user code.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' Don't show.
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Show.
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Don't override so do our default.
                    ' Standard viewing, show the user either way.
                    ' Hide empty field only when in view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A rate of 0 is treated as empty and hidden in View mode. In Edit and
                        ' Create it still shows.
                        If Term6InvoiceLineID_VATRate = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    ' Don't show.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Field [Cost] of the underlying LK Foreign Key Lookup on Term6InvoiceLineID in table tblDLInvoiceLine.
    ''' This will also trigger a load if not already loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property [Term6InvoiceLineID_Cost] As Decimal
        Get
            ' Are we in design mode?
            If Bootstrapper.IsDesignMode Then
                ' The nonzero design-time sample keeps Cost visible under the View-mode zero
                ' check.
                Return 1.0
            Else
                ' Give me the underlying value, no other processing.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.Cost
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted view of the value for Term6InvoiceLineID_Cost.
    ''' You can use this in a DataGridTextColumn by binding to path Term6InvoiceLineID_Cost_Formatted.
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_Cost_Formatted] As String
        Get
            ' Returned as is when the user-code formatter returns True; otherwise replaced by the
            ' currency text below.
            Dim formatted As String = ""
            ' Try to get user code formatted value first.
            If Not UserGetFormattedValue("Term6InvoiceLineID_Cost", formatted) Then
                ' "{0:c}" uses the current culture's currency symbol, grouping and decimal places.
                ' For example, under en-GB 1234.5 gives "£1,234.50" and 12.3456 gives "£12.35".
                ' Only the text is rounded; the value keeps full precision.
                formatted = String.Format("{0:c}",
                                         Term6InvoiceLineID_Cost)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Same label rule, under the key "Cost".
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_Cost_Label] As String
        Get
            Dim label As String = ""
            ' Try to get user code label value first.
            If Not UserGetLabelDsc("Term6InvoiceLineID_Cost", label) Then
                ' For Enterpise Edition: XperiosLanguage.
                label = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Check whether column Term6InvoiceLineID_Cost should be visible to the user.
    ''' </summary>
    ''' <returns>Return true if yes, otherwise false.</returns>
    Public ReadOnly Property [Term6InvoiceLineID_Cost_Visible] As Boolean
        Get
            ' Check user code.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' Don't show.
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Show.
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Don't override so do our default.
                    ' Standard viewing, show the user either way.
                    ' Hide empty field only when in view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A cost of 0 is hidden in View mode, so a free line shows no cost there
                        ' but still shows one while editing.
                        If Term6InvoiceLineID_Cost = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    ' Don't show.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Field [Subsidy] of the underlying LK Foreign Key Lookup on Term6InvoiceLineID in table tblDLInvoiceLine.
    ''' This will also trigger a load if not already loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property [Term6InvoiceLineID_Subsidy] As Guid?
        Get
            ' Are we in design mode?
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample is not Nothing, so the View-mode Nothing check keeps
                ' Subsidy visible in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Give me the underlying value, no other processing.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.Subsidy
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same label rule, under the key "Subsidy".
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_Subsidy_Label] As String
        Get
            Dim label As String = ""
            ' Try to get user code label value first.
            If Not UserGetLabelDsc("Term6InvoiceLineID_Subsidy", label) Then
                ' For Enterpise Edition: XperiosLanguage.
                label = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Check whether column Term6InvoiceLineID_Subsidy should be visible to the user.
    ''' </summary>
    ''' <returns>Return true if yes, otherwise false.</returns>
    Public ReadOnly Property [Term6InvoiceLineID_Subsidy_Visible] As Boolean
        Get
            ' Check user code.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' Don't show.
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Show.
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Don't override so do our default.
                    ' Standard viewing, show the user either way.
                    ' Hide empty field only when in view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A nullable ID counts as empty only when it is Nothing. With no lookup
                        ' row loaded, the ?. in the getter also yields Nothing, so the field hides
                        ' in View mode in both cases.
                        If Term6InvoiceLineID_Subsidy Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    ' Don't show.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Field [SubsidyAmt] of the underlying LK Foreign Key Lookup on Term6InvoiceLineID in table tblDLInvoiceLine.
    ''' This will also trigger a load if not already loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property [Term6InvoiceLineID_SubsidyAmt] As Decimal
        Get
            ' Are we in design mode?
            If Bootstrapper.IsDesignMode Then
                ' The nonzero design-time sample keeps SubsidyAmt visible in the designer.
                Return 1.0
            Else
                ' Give me the underlying value, no other processing.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted view of the value for Term6InvoiceLineID_SubsidyAmt.
    ''' You can use this in a DataGridTextColumn by binding to path Term6InvoiceLineID_SubsidyAmt_Formatted.
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_SubsidyAmt_Formatted] As String
        Get
            Dim formatted As String = ""
            ' Try to get user code formatted value first.
            If Not UserGetFormattedValue("Term6InvoiceLineID_SubsidyAmt", formatted) Then
                ' Same currency formatting as Cost. For example, 50 under en-GB gives "£50.00".
                formatted = String.Format("{0:c}",
                                         Term6InvoiceLineID_SubsidyAmt)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Same label rule, under the key "SubsidyAmt".
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_SubsidyAmt_Label] As String
        Get
            Dim label As String = ""
            ' Try to get user code label value first.
            If Not UserGetLabelDsc("Term6InvoiceLineID_SubsidyAmt", label) Then
                ' For Enterpise Edition: XperiosLanguage.
                label = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Check whether column Term6InvoiceLineID_SubsidyAmt should be visible to the user.
    ''' </summary>
    ''' <returns>Return true if yes, otherwise false.</returns>
    Public ReadOnly Property [Term6InvoiceLineID_SubsidyAmt_Visible] As Boolean
        Get
            ' Check user code.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' Don't show.
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Show.
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Don't override so do our default.
                    ' Standard viewing, show the user either way.
                    ' Hide empty field only when in view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Checked independently of Subsidy. A Subsidy ID with an amount of 0 shows
                        ' the ID but hides the amount in View mode. An amount with no ID shows
                        ' only the amount.
                        If Term6InvoiceLineID_SubsidyAmt = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    ' Don't show.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Field [SubsidyTransLineID] of the underlying LK Foreign Key Lookup on Term6InvoiceLineID in table tblDLInvoiceLine.
    ''' This will also trigger a load if not already loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property [Term6InvoiceLineID_SubsidyTransLineID] As Guid?
        Get
            ' Are we in design mode?
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample is not Nothing, so SubsidyTransLineID shows in the
                ' designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Give me the underlying value, no other processing.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same label rule, under the key "SubsidyTransLineID".
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_SubsidyTransLineID_Label] As String
        Get
            Dim label As String = ""
            ' Try to get user code label value first.
            If Not UserGetLabelDsc("Term6InvoiceLineID_SubsidyTransLineID", label) Then
                ' For Enterpise Edition: XperiosLanguage.
                label = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Check whether column Term6InvoiceLineID_SubsidyTransLineID should be visible to the user.
    ''' </summary>
    ''' <returns>Return true if yes, otherwise false.</returns>
    Public ReadOnly Property [Term6InvoiceLineID_SubsidyTransLineID_Visible] As Boolean
        Get
            ' Check user code.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' Don't show.
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Show.
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Don't override so do our default.
                    ' Standard viewing, show the user either way.
                    ' Hide empty field only when in view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode only when Nothing, whether because the line has no
                        ' subsidy transaction or because no lookup row is loaded.
                        If Term6InvoiceLineID_SubsidyTransLineID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    ' Don't show.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Field [Bursary1] of the underlying LK Foreign Key Lookup on Term6InvoiceLineID in table tblDLInvoiceLine.
    ''' This will also trigger a load if not already loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property [Term6InvoiceLineID_Bursary1] As Guid?
        Get
            ' Are we in design mode?
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample is not Nothing, so Bursary1 shows in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Give me the underlying value, no other processing.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.Bursary1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same label rule, under the key "Bursary1".
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_Bursary1_Label] As String
        Get
            Dim label As String = ""
            ' Try to get user code label value first.
            If Not UserGetLabelDsc("Term6InvoiceLineID_Bursary1", label) Then
                ' For Enterpise Edition: XperiosLanguage.
                label = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Check whether column Term6InvoiceLineID_Bursary1 should be visible to the user.
    ''' </summary>
    ''' <returns>Return true if yes, otherwise false.</returns>
    Public ReadOnly Property [Term6InvoiceLineID_Bursary1_Visible] As Boolean
        Get
            ' Check user code.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' Don't show.
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Show.
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Don't override so do our default.
                    ' Standard viewing, show the user either way.
                    ' Hide empty field only when in view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode only when Nothing. Bursary1 and Bursary2 are checked
                        ' separately, so one can show while the other hides.
                        If Term6InvoiceLineID_Bursary1 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    ' Don't show.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Field [Bursary2] of the underlying LK Foreign Key Lookup on Term6InvoiceLineID in table tblDLInvoiceLine.
    ''' This will also trigger a load if not already loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property [Term6InvoiceLineID_Bursary2] As Guid?
        Get
            ' Are we in design mode?
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample is not Nothing, so Bursary2 shows in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Give me the underlying value, no other processing.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.Bursary2
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same label rule, under the key "Bursary2".
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_Bursary2_Label] As String
        Get
            Dim label As String = ""
            ' Try to get user code label value first.
            If Not UserGetLabelDsc("Term6InvoiceLineID_Bursary2", label) Then
                ' For Enterpise Edition: XperiosLanguage.
                label = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Check whether column Term6InvoiceLineID_Bursary2 should be visible to the user.
    ''' </summary>
    ''' <returns>Return true if yes, otherwise false.</returns>
    Public ReadOnly Property [Term6InvoiceLineID_Bursary2_Visible] As Boolean
        Get
            ' Check user code.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' Don't show.
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Show.
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Don't override so do our default.
                    ' Standard viewing, show the user either way.
                    ' Hide empty field only when in view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode only when Nothing, independent of Bursary1 and of
                        ' Bursary2Amt.
                        If Term6InvoiceLineID_Bursary2 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    ' Don't show.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Field [Bursary1Amt] of the underlying LK Foreign Key Lookup on Term6InvoiceLineID in table tblDLInvoiceLine.
    ''' This will also trigger a load if not already loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property [Term6InvoiceLineID_Bursary1Amt] As Decimal
        Get
            ' Are we in design mode?
            If Bootstrapper.IsDesignMode Then
                ' The nonzero design-time sample keeps Bursary1Amt visible in the designer.
                Return 1.0
            Else
                ' Give me the underlying value, no other processing.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted view of the value for Term6InvoiceLineID_Bursary1Amt.
    ''' You can use this in a DataGridTextColumn by binding to path Term6InvoiceLineID_Bursary1Amt_Formatted.
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_Bursary1Amt_Formatted] As String
        Get
            Dim formatted As String = ""
            ' Try to get user code formatted value first.
            If Not UserGetFormattedValue("Term6InvoiceLineID_Bursary1Amt", formatted) Then
                ' Same currency formatting as Cost, using the culture current when the getter
                ' runs.
                formatted = String.Format("{0:c}",
                                         Term6InvoiceLineID_Bursary1Amt)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Same label rule, under the key "Bursary1Amt".
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_Bursary1Amt_Label] As String
        Get
            Dim label As String = ""
            ' Try to get user code label value first.
            If Not UserGetLabelDsc("Term6InvoiceLineID_Bursary1Amt", label) Then
                ' For Enterpise Edition: XperiosLanguage.
                label = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Check whether column Term6InvoiceLineID_Bursary1Amt should be visible to the user.
    ''' </summary>
    ''' <returns>Return true if yes, otherwise false.</returns>
    Public ReadOnly Property [Term6InvoiceLineID_Bursary1Amt_Visible] As Boolean
        Get
            ' Check user code.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' Don't show.
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Show.
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Don't override so do our default.
                    ' Standard viewing, show the user either way.
                    ' Hide empty field only when in view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An amount of 0 hides in View mode even when Bursary1 holds an ID. For
                        ' example, Bursary1 set with Bursary1Amt 0 shows the ID row only.
                        If Term6InvoiceLineID_Bursary1Amt = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    ' Don't show.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Field [Bursary2Amt] of the underlying LK Foreign Key Lookup on Term6InvoiceLineID in table tblDLInvoiceLine.
    ''' This will also trigger a load if not already loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property [Term6InvoiceLineID_Bursary2Amt] As Decimal
        Get
            ' Are we in design mode?
            If Bootstrapper.IsDesignMode Then
                ' The nonzero design-time sample keeps Bursary2Amt visible in the designer.
                Return 1.0
            Else
                ' Give me the underlying value, no other processing.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted view of the value for Term6InvoiceLineID_Bursary2Amt.
    ''' You can use this in a DataGridTextColumn by binding to path Term6InvoiceLineID_Bursary2Amt_Formatted.
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_Bursary2Amt_Formatted] As String
        Get
            Dim formatted As String = ""
            ' Try to get user code formatted value first.
            If Not UserGetFormattedValue("Term6InvoiceLineID_Bursary2Amt", formatted) Then
                ' Same currency formatting as Cost.
                formatted = String.Format("{0:c}",
                                         Term6InvoiceLineID_Bursary2Amt)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Same label rule, under the key "Bursary2Amt".
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_Bursary2Amt_Label] As String
        Get
            Dim label As String = ""
            ' Try to get user code label value first.
            If Not UserGetLabelDsc("Term6InvoiceLineID_Bursary2Amt", label) Then
                ' For Enterpise Edition: XperiosLanguage.
                label = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Check whether column Term6InvoiceLineID_Bursary2Amt should be visible to the user.
    ''' </summary>
    ''' <returns>Return true if yes, otherwise false.</returns>
    Public ReadOnly Property [Term6InvoiceLineID_Bursary2Amt_Visible] As Boolean
        Get
            ' Check user code.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' Don't show.
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Show.
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Don't override so do our default.
                    ' Standard viewing, show the user either way.
                    ' Hide empty field only when in view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An amount of 0 hides in View mode regardless of whether Bursary2 is set.
                        If Term6InvoiceLineID_Bursary2Amt = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    ' Don't show.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Field [Remission] of the underlying LK Foreign Key Lookup on Term6InvoiceLineID in table tblDLInvoiceLine.
    ''' This will also trigger a load if not already loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property [Term6InvoiceLineID_Remission] As Guid?
        Get
            ' Are we in design mode?
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample is not Nothing, so Remission shows in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Give me the underlying value, no other processing.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.Remission
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same label rule, under the key "Remission".
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_Remission_Label] As String
        Get
            Dim label As String = ""
            ' Try to get user code label value first.
            If Not UserGetLabelDsc("Term6InvoiceLineID_Remission", label) Then
                ' For Enterpise Edition: XperiosLanguage.
                label = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Check whether column Term6InvoiceLineID_Remission should be visible to the user.
    ''' </summary>
    ''' <returns>Return true if yes, otherwise false.</returns>
    Public ReadOnly Property [Term6InvoiceLineID_Remission_Visible] As Boolean
        Get
            ' Check user code.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' Don't show.
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Show.
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Don't override so do our default.
                    ' Standard viewing, show the user either way.
                    ' Hide empty field only when in view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode only when Nothing. RemissionAmt is tested separately
                        ' against zero.
                        If Term6InvoiceLineID_Remission Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    ' Don't show.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Field [RemissionAmt] of the underlying LK Foreign Key Lookup on Term6InvoiceLineID in table tblDLInvoiceLine.
    ''' This will also trigger a load if not already loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property [Term6InvoiceLineID_RemissionAmt] As Decimal
        Get
            ' Are we in design mode?
            If Bootstrapper.IsDesignMode Then
                ' The nonzero design-time sample keeps RemissionAmt visible in the designer.
                Return 1.0
            Else
                ' Give me the underlying value, no other processing.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.RemissionAmt
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted view of the value for Term6InvoiceLineID_RemissionAmt.
    ''' You can use this in a DataGridTextColumn by binding to path Term6InvoiceLineID_RemissionAmt_Formatted.
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_RemissionAmt_Formatted] As String
        Get
            Dim formatted As String = ""
            ' Try to get user code formatted value first.
            If Not UserGetFormattedValue("Term6InvoiceLineID_RemissionAmt", formatted) Then
                ' Same currency formatting as Cost.
                formatted = String.Format("{0:c}",
                                         Term6InvoiceLineID_RemissionAmt)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Same label rule, under the key "RemissionAmt".
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_RemissionAmt_Label] As String
        Get
            Dim label As String = ""
            ' Try to get user code label value first.
            If Not UserGetLabelDsc("Term6InvoiceLineID_RemissionAmt", label) Then
                ' For Enterpise Edition: XperiosLanguage.
                label = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Check whether column Term6InvoiceLineID_RemissionAmt should be visible to the user.
    ''' </summary>
    ''' <returns>Return true if yes, otherwise false.</returns>
    Public ReadOnly Property [Term6InvoiceLineID_RemissionAmt_Visible] As Boolean
        Get
            ' Check user code.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' Don't show.
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Show.
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Don't override so do our default.
                    ' Standard viewing, show the user either way.
                    ' Hide empty field only when in view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An amount of 0 hides in View mode even when a Remission ID is present.
                        If Term6InvoiceLineID_RemissionAmt = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    ' Don't show.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Field [DiscountCodeID] of the underlying LK Foreign Key Lookup on Term6InvoiceLineID in table tblDLInvoiceLine.
    ''' This will also trigger a load if not already loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property [Term6InvoiceLineID_DiscountCodeID] As Guid?
        Get
            ' Are we in design mode?
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample is not Nothing, so DiscountCodeID shows in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Give me the underlying value, no other processing.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same label rule, under the key "DiscountCodeID".
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_DiscountCodeID_Label] As String
        Get
            Dim label As String = ""
            ' Try to get user code label value first.
            If Not UserGetLabelDsc("Term6InvoiceLineID_DiscountCodeID", label) Then
                ' For Enterpise Edition: XperiosLanguage.
                label = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Check whether column Term6InvoiceLineID_DiscountCodeID should be visible to the user.
    ''' </summary>
    ''' <returns>Return true if yes, otherwise false.</returns>
    Public ReadOnly Property [Term6InvoiceLineID_DiscountCodeID_Visible] As Boolean
        Get
            ' Check user code.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' Don't show.
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Show.
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Don't override so do our default.
                    ' Standard viewing, show the user either way.
                    ' Hide empty field only when in view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode only when Nothing; DiscountCodeAmt and DiscountDsc
                        ' are judged separately.
                        If Term6InvoiceLineID_DiscountCodeID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    ' Don't show.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Field [DiscountCodeAmt] of the underlying LK Foreign Key Lookup on Term6InvoiceLineID in table tblDLInvoiceLine.
    ''' This will also trigger a load if not already loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property [Term6InvoiceLineID_DiscountCodeAmt] As Decimal
        Get
            ' Are we in design mode?
            If Bootstrapper.IsDesignMode Then
                ' The nonzero design-time sample keeps DiscountCodeAmt visible in the designer.
                Return 1.0
            Else
                ' Give me the underlying value, no other processing.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted view of the value for Term6InvoiceLineID_DiscountCodeAmt.
    ''' You can use this in a DataGridTextColumn by binding to path Term6InvoiceLineID_DiscountCodeAmt_Formatted.
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_DiscountCodeAmt_Formatted] As String
        Get
            Dim formatted As String = ""
            ' Try to get user code formatted value first.
            If Not UserGetFormattedValue("Term6InvoiceLineID_DiscountCodeAmt", formatted) Then
                ' Same currency formatting as Cost. The stored decimal passes through unchanged,
                ' so the sign of the value decides how the culture renders it.
                formatted = String.Format("{0:c}",
                                         Term6InvoiceLineID_DiscountCodeAmt)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Same label rule, under the key "DiscountCodeAmt".
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_DiscountCodeAmt_Label] As String
        Get
            Dim label As String = ""
            ' Try to get user code label value first.
            If Not UserGetLabelDsc("Term6InvoiceLineID_DiscountCodeAmt", label) Then
                ' For Enterpise Edition: XperiosLanguage.
                label = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Check whether column Term6InvoiceLineID_DiscountCodeAmt should be visible to the user.
    ''' </summary>
    ''' <returns>Return true if yes, otherwise false.</returns>
    Public ReadOnly Property [Term6InvoiceLineID_DiscountCodeAmt_Visible] As Boolean
        Get
            ' Check user code.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' Don't show.
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Show.
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Don't override so do our default.
                    ' Standard viewing, show the user either way.
                    ' Hide empty field only when in view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An amount of 0 hides in View mode even when a discount code ID is set.
                        ' For example, code present with amount 0 shows the code but not the
                        ' amount.
                        If Term6InvoiceLineID_DiscountCodeAmt = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    ' Don't show.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Field [DiscountDsc] of the underlying LK Foreign Key Lookup on Term6InvoiceLineID in table tblDLInvoiceLine.
    ''' This will also trigger a load if not already loaded.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property [Term6InvoiceLineID_DiscountDsc] As String
        Get
            ' Are we in design mode?
            If Bootstrapper.IsDesignMode Then
                ' Non-empty placeholder text so the field has something to render in the designer.
                ' The editor attribute caps real values at 255 characters.
                Return "(DiscountDsc Value)"
            Else
                ' Give me the underlying value, no other processing.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same label rule, under the key "DiscountDsc".
    ''' </summary>
    Public ReadOnly Property [Term6InvoiceLineID_DiscountDsc_Label] As String
        Get
            Dim label As String = ""
            ' Try to get user code label value first.
            If Not UserGetLabelDsc("Term6InvoiceLineID_DiscountDsc", label) Then
                ' For Enterpise Edition: XperiosLanguage.
                label = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return label
        End Get
    End Property


#End Region


End Class
