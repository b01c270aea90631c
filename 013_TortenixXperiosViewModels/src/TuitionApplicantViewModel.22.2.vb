' Presents the fields of the term 1 invoice line, read through Term1InvoiceLineID_DLInvoiceLineLK,
' as read-only display properties on the applicant view model. A field appears as a value getter
' plus a _Label getter, a _Visible getter for every field except DiscountDsc, and a _Formatted
' getter for each numeric value. The label, format and visibility getters first ask a user hook
' keyed by the property name (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility).
' They fall back to built-in behaviour only when the hook declines or answers NormalProcessing.
' Nothing is cached, so each call reads the lookup again and reflects whatever invoice line it
' holds at that moment.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel


    ''' <summary>
    ''' Decides visibility in two stages. The user hook can force the result with FalseOverride or
    ''' TrueOveride. NormalProcessing applies the default rule, which filters only when ViewMode is
    ''' 0: there, a TransLineNo equal to Nothing (VB compares that against the default value of its
    ''' type) hides the field.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_TransLineNo_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_TransLineNo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseOverride : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueOveride : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NormalProcessing
                    ' ViewMode 0 is the only mode that hides empty values. With no transaction
                    ' line number, ViewMode 0 gives False while ViewMode 1 gives True.
                    If (Me.ViewMode = 0) Then
                        If (Term1InvoiceLineID_TransLineNo = Nothing) Then
                            Return False
                        End If
                    End If
                    Return True
                ' Any hook result other than the three listed cases hides the field, so an
                ' unhandled enum member falls back to hidden instead of shown.
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reads VATCode through the lookup on every call. The return type is a non-nullable Guid, so
    ''' Return Nothing on a missing invoice line gives Guid's default value rather than null.
    ''' Callers therefore see the same value for "no line" and for a line whose code is that
    ''' default.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term1InvoiceLineID_VATCode As Guid
        Get
            ' In design mode the lookup is not consulted at all. A fixed placeholder is returned
            ' so a designer surface can bind without a live invoice line.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            ' The lookup can be Nothing when no term 1 invoice line is linked. Checking it here
            ' keeps the following member access from throwing a NullReferenceException.
            If lk Is Nothing Then Return Nothing
            Return lk.VATCode
        End Get
    End Property


    ''' <summary>
    ''' The hook receives the property name and the local label variable and gets the first chance
    ''' to supply the caption. When it returns False, the text comes from XperiosLanguage, called
    ''' with the column key and a display string.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATCode_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_VATCode", label) Then
                label = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Follows the same override and NormalProcessing scheme as the other _Visible getters. The
    ''' difference is that the ViewMode 0 branch here makes no value test.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATCode_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_VATCode")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseOverride : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueOveride : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NormalProcessing
                    ' The block is empty, so under NormalProcessing the VAT code is shown in every
                    ' view mode, including ViewMode 0 with no linked invoice line.
                    If (Me.ViewMode = 0) Then
                    End If
                    Return True
                ' Hook results outside the three handled cases hide the field.
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' VATRate is a Single, so Return Nothing on a missing line yields 0. That matters to the
    ''' _Visible getter below, which treats 0 as empty. Design mode returns 1, a non-zero value, so
    ''' the field stays visible in the designer.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term1InvoiceLineID_VATRate As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If lk Is Nothing Then Return Nothing
            Return lk.VATRate
        End Get
    End Property


    ''' <summary>
    ''' The hook can supply its own text. Otherwise "{0}" has no format specifier and uses Single's
    ''' general formatting in the current culture. For example, a rate of 17.5 gives "17.5", or
    ''' "17,5" under a comma-decimal culture, and no percent sign is added.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATRate_Formatted As String
        Get
            Dim format As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_VATRate", format) Then
                ' String.Format is called with no provider, so the thread's current culture
                ' decides the decimal separator.
                format = String.Format("{0}", Term1InvoiceLineID_VATRate)
            End If
            Return format
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_VATRate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_VATRate", label) Then
                label = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_VATRate_Visible As Boolean
        Get


            ' Same visibility scheme: the hook can force the result, and NormalProcessing applies
            ' the ViewMode 0 value test.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_VATRate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseOverride : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueOveride : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NormalProcessing
                    If (Me.ViewMode = 0) Then
                        ' For a Single, "= Nothing" compares against 0. In ViewMode 0 a zero VAT
                        ' rate hides the field, and so does a missing invoice line, because the
                        ' getter then returns 0.
                        If (Term1InvoiceLineID_VATRate = Nothing) Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Cost is a non-nullable Decimal, so a missing invoice line produces 0 rather than null. In
    ''' ViewMode 0 that is indistinguishable from a real zero cost. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term1InvoiceLineID_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If lk Is Nothing Then Return Nothing
            Return lk.Cost
        End Get
    End Property


    ''' <summary>
    ''' Falls back to the standard "c" currency format in the current culture when the hook does not
    ''' supply text. For example, a cost of 1234.5 under en-US gives "$1,234.50", and a missing line
    ''' (Cost = 0) gives "$0.00".
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Cost_Formatted As String
        Get
            Dim format As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_Cost", format) Then
                format = String.Format("{0:c}", Term1InvoiceLineID_Cost)
            End If
            Return format
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Cost_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Cost", label) Then
                label = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Cost_Visible As Boolean
        Get


            ' The hook can force visibility. Otherwise the ViewMode 0 rule below hides a zero
            ' cost.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Cost")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseOverride : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueOveride : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NormalProcessing
                    If (Me.ViewMode = 0) Then
                        ' Decimal "= Nothing" means equal to 0. A cost of 0.00 in ViewMode 0 hides
                        ' the field, but a negative cost still shows, since only exact zero counts
                        ' as empty.
                        If (Term1InvoiceLineID_Cost = Nothing) Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Subsidy is Guid?, so unlike the non-nullable VATCode, Return Nothing on a missing line gives
    ''' a real null (HasValue False). That null is what the _Visible getter tests.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term1InvoiceLineID_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If lk Is Nothing Then Return Nothing
            Return lk.Subsidy
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Subsidy_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Subsidy", label) Then
                label = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Subsidy_Visible As Boolean
        Get


            ' Visibility for the subsidy reference: override first, then the ViewMode 0 null test
            ' below.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Subsidy")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseOverride : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueOveride : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NormalProcessing
                    If (Me.ViewMode = 0) Then
                        ' "Is Nothing" on a Guid? is True when it has no value. In ViewMode 0 the
                        ' field hides when either the invoice line is missing or the line has no
                        ' subsidy.
                        If (Term1InvoiceLineID_Subsidy Is Nothing) Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reads the subsidy amount as a Decimal. A missing line gives 0, and design mode gives 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If lk Is Nothing Then Return Nothing
            Return lk.SubsidyAmt
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim format As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_SubsidyAmt", format) Then
                ' Uses currency formatting in the current culture when the hook does not supply
                ' text. For example, 250 under en-US gives "$250.00".
                format = String.Format("{0:c}", Term1InvoiceLineID_SubsidyAmt)
            End If
            Return format
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SubsidyAmt", label) Then
                label = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SubsidyAmt")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseOverride : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueOveride : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NormalProcessing
                    If (Me.ViewMode = 0) Then
                        ' In ViewMode 0 a subsidy amount of exactly 0, including the 0 returned
                        ' for a missing line, hides the field.
                        If (Term1InvoiceLineID_SubsidyAmt = Nothing) Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid, so a missing line or an unset subsidy transaction line both surface as null.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If lk Is Nothing Then Return Nothing
            Return lk.SubsidyTransLineID
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SubsidyTransLineID", label) Then
                label = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SubsidyTransLineID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseOverride : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueOveride : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NormalProcessing
                    If (Me.ViewMode = 0) Then
                        ' In ViewMode 0 a null transaction line reference hides the field, and any
                        ' value shows it.
                        If (Term1InvoiceLineID_SubsidyTransLineID Is Nothing) Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Bursary1 is Guid?, so a missing invoice line yields null and the ViewMode 0 visibility test
    ''' hides the field.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If lk Is Nothing Then Return Nothing
            Return lk.Bursary1
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary1_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary1", label) Then
                label = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary1_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary1")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseOverride : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueOveride : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NormalProcessing
                    If (Me.ViewMode = 0) Then
                        ' Null test: with ViewMode 0 and no first bursary on the line, the getter
                        ' returns False. In other view modes it returns True.
                        If (Term1InvoiceLineID_Bursary1 Is Nothing) Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Same nullable pattern as Bursary1, reading the second bursary reference from the lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If lk Is Nothing Then Return Nothing
            Return lk.Bursary2
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary2_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary2", label) Then
                label = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary2_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary2")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseOverride : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueOveride : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NormalProcessing
                    If (Me.ViewMode = 0) Then
                        ' In ViewMode 0 the field is hidden when the line has no second bursary or
                        ' no line is linked.
                        If (Term1InvoiceLineID_Bursary2 Is Nothing) Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Decimal amount for the first bursary, with 0 for a missing line and 1 in design mode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If lk Is Nothing Then Return Nothing
            Return lk.Bursary1Amt
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim format As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_Bursary1Amt", format) Then
                ' Uses the culture's currency format. For example, 75.5 under en-US gives
                ' "$75.50".
                format = String.Format("{0:c}", Term1InvoiceLineID_Bursary1Amt)
            End If
            Return format
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary1Amt", label) Then
                label = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary1Amt")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseOverride : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueOveride : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NormalProcessing
                    If (Me.ViewMode = 0) Then
                        ' A first bursary amount of exactly 0 hides the field in ViewMode 0. Any
                        ' non-zero amount, positive or negative, keeps it visible.
                        If (Term1InvoiceLineID_Bursary1Amt = Nothing) Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Decimal amount for the second bursary, following the same missing-line and design-mode
    ''' defaults as the other amounts.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If lk Is Nothing Then Return Nothing
            Return lk.Bursary2Amt
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim format As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_Bursary2Amt", format) Then
                ' Currency formatting in the current culture unless the hook has already produced
                ' the text.
                format = String.Format("{0:c}", Term1InvoiceLineID_Bursary2Amt)
            End If
            Return format
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary2Amt", label) Then
                label = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary2Amt")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseOverride : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueOveride : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NormalProcessing
                    If (Me.ViewMode = 0) Then
                        ' In ViewMode 0, zero (including the 0 from a missing line) hides the
                        ' field.
                        If (Term1InvoiceLineID_Bursary2Amt = Nothing) Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable remission reference, so a missing line and an unset remission both read as null.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term1InvoiceLineID_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If lk Is Nothing Then Return Nothing
            Return lk.Remission
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Remission_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Remission", label) Then
                label = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Remission_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Remission")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseOverride : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueOveride : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NormalProcessing
                    If (Me.ViewMode = 0) Then
                        ' Null test: in ViewMode 0 the field hides when there is no remission
                        ' reference.
                        If (Term1InvoiceLineID_Remission Is Nothing) Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Decimal remission amount, giving 0 when no line is linked and 1 in design mode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If lk Is Nothing Then Return Nothing
            Return lk.RemissionAmt
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim format As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_RemissionAmt", format) Then
                ' Uses currency formatting. For example, 0 under en-US gives "$0.00", which the
                ' _Visible getter would hide in ViewMode 0.
                format = String.Format("{0:c}", Term1InvoiceLineID_RemissionAmt)
            End If
            Return format
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_RemissionAmt", label) Then
                label = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_RemissionAmt")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseOverride : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueOveride : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NormalProcessing
                    If (Me.ViewMode = 0) Then
                        ' A zero remission amount in ViewMode 0 hides the field. In other view
                        ' modes it is shown.
                        If (Term1InvoiceLineID_RemissionAmt = Nothing) Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable discount code reference read through the lookup, giving null for a missing line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If lk Is Nothing Then Return Nothing
            Return lk.DiscountCodeID
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_DiscountCodeID", label) Then
                label = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DiscountCodeID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseOverride : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueOveride : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NormalProcessing
                    If (Me.ViewMode = 0) Then
                        ' In ViewMode 0, a line without a discount code hides the field.
                        If (Term1InvoiceLineID_DiscountCodeID Is Nothing) Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Decimal discount amount, following the same missing-line (0) and design-mode (1) defaults as
    ''' the other amounts.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If lk Is Nothing Then Return Nothing
            Return lk.DiscountCodeAmt
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim format As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_DiscountCodeAmt", format) Then
                ' Currency formatting in the current culture. For example, 12 under en-US gives
                ' "$12.00".
                format = String.Format("{0:c}", Term1InvoiceLineID_DiscountCodeAmt)
            End If
            Return format
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_DiscountCodeAmt", label) Then
                label = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DiscountCodeAmt")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseOverride : Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueOveride : Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NormalProcessing
                    If (Me.ViewMode = 0) Then
                        ' In ViewMode 0, a discount amount of exactly 0 hides the field.
                        If (Term1InvoiceLineID_DiscountCodeAmt = Nothing) Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute declares MaxLength 255 for this text column. The getter returns a descriptive
    ''' placeholder in design mode and a null String when no invoice line is linked, rather than an
    ''' empty string.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            Dim lk As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If lk Is Nothing Then Return Nothing
            Return lk.DiscountDsc
        End Get
    End Property


    ''' <summary>
    ''' The language key is "DiscountDsc", but the display string passed alongside it is "Discount",
    ''' so the caption differs from the column name.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_DiscountDsc", label) Then
                label = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return label
        End Get
    End Property


End Class
