' Exposes the fields of the applicant's first-term invoice line as read-only properties. Each
' field is read through the lookup Term1InvoiceLineID_DLInvoiceLineLK and paired with companion
' properties for display text, caption and visibility. The value properties defined here return a
' fixed placeholder in design mode. Otherwise they read the lookup, and fall back to the type's
' default when the lookup is Nothing. Formatted and Label properties first let
' UserGetFormattedValue or UserGetLabelDsc supply text keyed by the property name, and build their
' own text only when that call returns False. Visible properties ask UserCodeCheckVisibility
' first; for Notspecified, most of them hide a field whose value is zero, null or empty when
' ViewMode is 0.
Imports Tortenix.Xperios.ViewModels
Imports System.Text.Json.Serialization
Imports Tortenix.Galsania.Models
Imports Microsoft.Data.Sqlite
Imports Tortenix.Galsania.Core

Namespace Global.Tortenix.Xperios.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel


    ''' <summary>
    ''' Text form of the VAT rate. The "{0}" pattern applies no number or currency format, so a rate
    ''' of 20 is shown as "20". The currency fields further down differ.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATRate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' The key is the base property name without the _Formatted suffix. When
            ' UserGetFormattedValue returns True, whatever FormattedValue then holds is returned
            ' unchanged, including the empty string it started with.
            If Not UserGetFormattedValue("Term1InvoiceLineID_VATRate", FormattedValue) Then
                FormattedValue = String.Format("{0}", Me.Term1InvoiceLineID_VATRate)
            End If
            Return FormattedValue
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_VATRate_Label As String
        Get
            ' LabelText starts empty, so a True result from UserGetLabelDsc that assigns nothing
            ' yields an empty caption.
            Dim LabelText As String = ""
            ' A per-user label wins. Otherwise the text comes from GalsaniaLanguage under the key
            ' "VATRate".
            If Not UserGetLabelDsc("Term1InvoiceLineID_VATRate", LabelText) Then
                LabelText = GalsaniaLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return LabelText
        End Get
    End Property


    ''' <summary>
    ''' Hide and Show answers from UserCodeCheckVisibility are final. The VAT rate itself is only
    ''' consulted when the answer is Notspecified.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is reached through the UpdateableViewModel cast. With ViewMode 0 a
                    ' zero rate is hidden; any other ViewMode shows the field whatever its value.
                    ' For example, ViewMode 0 with rate 0 gives False, while ViewMode 1 with rate
                    ' 0 gives True.
                    If DirectCast(Me, UpdateableViewModel).ViewMode = 0 Then
                        If Me.Term1InvoiceLineID_VATRate = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Cost of the linked invoice line, exposed on the applicant so views can bind it directly. The
    ''' attribute carries the table name tblDLInvoiceLine and the column name Cost.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term1InvoiceLineID_Cost As Decimal
        Get
            ' Design mode returns 1 before the lookup is touched, so no invoice line is needed in
            ' the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The lookup is read once into a local, so the Nothing test and the field read use the
            ' same instance.
            Dim InvoiceLineModel As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK 
            ' Return Nothing in a Decimal property yields 0D. A missing invoice line therefore
            ' reads as a cost of 0, which the Visible rule below treats as empty.
            If InvoiceLineModel Is Nothing Then Return Nothing
            Return InvoiceLineModel.Cost 
        End Get
    End Property


    ''' <summary>
    ''' "{0:c}" formats as currency in the current culture, with that culture's symbol, grouping and
    ''' decimal places. With no invoice line the value is 0, so a zero currency amount is shown
    ''' rather than a blank.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Cost_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' A per-user format under the key Term1InvoiceLineID_Cost replaces the currency text
            ' entirely.
            If Not UserGetFormattedValue("Term1InvoiceLineID_Cost", FormattedValue) Then
                FormattedValue = String.Format("{0:c}", Me.Term1InvoiceLineID_Cost)
            End If
            Return FormattedValue
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Cost_Label As String
        Get
            Dim LabelText As String = ""
            ' A per-user label wins. Otherwise the text comes from GalsaniaLanguage under the key
            ' "Cost".
            If Not UserGetLabelDsc("Term1InvoiceLineID_Cost", LabelText) Then
                LabelText = GalsaniaLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return LabelText
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DirectCast(Me, UpdateableViewModel).ViewMode = 0 Then
                        ' With ViewMode 0, a cost of exactly 0D hides the field. An applicant with
                        ' no linked invoice line therefore gets no Cost field in that mode.
                        If Me.Term1InvoiceLineID_Cost = 0D Then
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
    ''' Nullable Guid reference from the invoice line. Unlike the amount fields, it stays without a
    ''' value, not zero, when no line is linked.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term1InvoiceLineID_Subsidy As Guid?
        Get
            ' The designer placeholder is a parsed Guid, so HasValue is True for design-time
            ' bindings.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim InvoiceLineModel As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK 
            ' Return Nothing here gives a Guid? with no value, which is what the HasValue test in
            ' Term1InvoiceLineID_Subsidy_Visible relies on.
            If InvoiceLineModel Is Nothing Then Return Nothing
            Return InvoiceLineModel.Subsidy 
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Subsidy_Label As String
        Get
            Dim LabelText As String = ""
            ' There is no _Formatted companion for this Guid reference, only this caption and the
            ' visibility rule. The caption key is "Subsidy", and a per-user label under the full
            ' property name takes precedence.
            If Not UserGetLabelDsc("Term1InvoiceLineID_Subsidy", LabelText) Then
                LabelText = GalsaniaLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return LabelText
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DirectCast(Me, UpdateableViewModel).ViewMode = 0 Then
                        ' For a Guid? reference the emptiness test is HasValue, not a compare with
                        ' zero, so any assigned Guid counts as present.
                        If Not Me.Term1InvoiceLineID_Subsidy.HasValue Then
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
    ''' Subsidy amount on the invoice line. Like Cost, it falls to 0D when no line is linked and to
    ''' 1 in design mode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim InvoiceLineModel As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK 
            If InvoiceLineModel Is Nothing Then Return Nothing
            Return InvoiceLineModel.SubsidyAmt 
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_SubsidyAmt", FormattedValue) Then
                ' Currency formatting as for Cost. An amount of 0 still renders as a zero currency
                ' string here, even though the Visible rule hides it when ViewMode is 0.
                FormattedValue = String.Format("{0:c}", Me.Term1InvoiceLineID_SubsidyAmt)
            End If
            Return FormattedValue
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SubsidyAmt", LabelText) Then
                LabelText = GalsaniaLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return LabelText
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DirectCast(Me, UpdateableViewModel).ViewMode = 0 Then
                        ' Only an exact 0D hides the field. A small amount such as 0.01 keeps it
                        ' visible in ViewMode 0.
                        If Me.Term1InvoiceLineID_SubsidyAmt = 0D Then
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
    ''' Guid? taken from the SubsidyTransLineID column of the invoice line. It is Nothing when no
    ''' line is linked.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim InvoiceLineModel As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK 
            If InvoiceLineModel Is Nothing Then Return Nothing
            Return InvoiceLineModel.SubsidyTransLineID 
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SubsidyTransLineID", LabelText) Then
                ' The language key matches the column name; the second argument is the spaced form
                ' "Subsidy Trans Line ID".
                LabelText = GalsaniaLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return LabelText
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DirectCast(Me, UpdateableViewModel).ViewMode = 0 Then
                        ' Hidden in ViewMode 0 when the invoice line has no SubsidyTransLineID,
                        ' whether the line itself is missing or the column is empty.
                        If Not Me.Term1InvoiceLineID_SubsidyTransLineID.HasValue Then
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
    ''' Bursary1 and Bursary2 are Guid? references, paired with the decimal Bursary1Amt and
    ''' Bursary2Amt below. Reference and amount are read independently, so one can be set while the
    ''' other is empty.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim InvoiceLineModel As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK 
            If InvoiceLineModel Is Nothing Then Return Nothing
            ' The lookup's Guid? is passed through as is, so an empty column and a missing line
            ' both give a value with HasValue False.
            Return InvoiceLineModel.Bursary1 
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary1_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary1", LabelText) Then
                LabelText = GalsaniaLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return LabelText
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DirectCast(Me, UpdateableViewModel).ViewMode = 0 Then
                        ' Same HasValue rule as Subsidy. With ViewMode 0, a line that has no first
                        ' bursary hides this field.
                        If Not Me.Term1InvoiceLineID_Bursary1.HasValue Then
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
    ''' Second bursary reference, read the same way as Bursary1 from the same invoice line instance.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim InvoiceLineModel As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK 
            If InvoiceLineModel Is Nothing Then Return Nothing
            Return InvoiceLineModel.Bursary2 
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary2_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary2", LabelText) Then
                LabelText = GalsaniaLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return LabelText
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DirectCast(Me, UpdateableViewModel).ViewMode = 0 Then
                        ' Hidden independently of Bursary1: in ViewMode 0 the second bursary can
                        ' be hidden while the first is shown.
                        If Not Me.Term1InvoiceLineID_Bursary2.HasValue Then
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
    ''' First bursary amount. It is 0D when no line is linked, because Return Nothing in a Decimal
    ''' property gives zero.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim InvoiceLineModel As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK 
            If InvoiceLineModel Is Nothing Then Return Nothing
            Return InvoiceLineModel.Bursary1Amt 
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_Bursary1Amt", FormattedValue) Then
                ' Currency text. A per-user format under Term1InvoiceLineID_Bursary1Amt overrides
                ' it.
                FormattedValue = String.Format("{0:c}", Me.Term1InvoiceLineID_Bursary1Amt)
            End If
            Return FormattedValue
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary1Amt", LabelText) Then
                LabelText = GalsaniaLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return LabelText
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DirectCast(Me, UpdateableViewModel).ViewMode = 0 Then
                        ' Example: Bursary1 is set but Bursary1Amt is 0 in ViewMode 0. The
                        ' reference field shows and the amount field hides.
                        If Me.Term1InvoiceLineID_Bursary1Amt = 0D Then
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
    ''' Second bursary amount. It follows the same design-mode and missing-line defaults as
    ''' Bursary1Amt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim InvoiceLineModel As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK 
            If InvoiceLineModel Is Nothing Then Return Nothing
            Return InvoiceLineModel.Bursary2Amt 
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_Bursary2Amt", FormattedValue) Then
                ' Currency text for the second bursary amount, built only when
                ' UserGetFormattedValue returns False.
                FormattedValue = String.Format("{0:c}", Me.Term1InvoiceLineID_Bursary2Amt)
            End If
            Return FormattedValue
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Bursary2Amt", LabelText) Then
                LabelText = GalsaniaLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return LabelText
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DirectCast(Me, UpdateableViewModel).ViewMode = 0 Then
                        ' With ViewMode 0 a zero second bursary amount is hidden; other view modes
                        ' always show it.
                        If Me.Term1InvoiceLineID_Bursary2Amt = 0D Then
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
    ''' Guid? reference to a remission, taken from the invoice line. It is without a value when no
    ''' line is linked.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term1InvoiceLineID_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim InvoiceLineModel As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK 
            If InvoiceLineModel Is Nothing Then Return Nothing
            Return InvoiceLineModel.Remission 
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Remission_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_Remission", LabelText) Then
                LabelText = GalsaniaLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return LabelText
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DirectCast(Me, UpdateableViewModel).ViewMode = 0 Then
                        ' A Remission reference with no value hides the field in ViewMode 0, even
                        ' if RemissionAmt is non-zero.
                        If Not Me.Term1InvoiceLineID_Remission.HasValue Then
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
    ''' Remission amount. It is 0D when there is no invoice line and 1 in design mode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim InvoiceLineModel As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK 
            If InvoiceLineModel Is Nothing Then Return Nothing
            Return InvoiceLineModel.RemissionAmt 
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_RemissionAmt", FormattedValue) Then
                ' Formatted as currency like the other amount fields.
                FormattedValue = String.Format("{0:c}", Me.Term1InvoiceLineID_RemissionAmt)
            End If
            Return FormattedValue
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_RemissionAmt", LabelText) Then
                LabelText = GalsaniaLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return LabelText
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DirectCast(Me, UpdateableViewModel).ViewMode = 0 Then
                        ' A zero remission amount hides the field only in ViewMode 0.
                        If Me.Term1InvoiceLineID_RemissionAmt = 0D Then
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
    ''' Guid? reference to a discount code on the invoice line. DiscountCodeAmt and DiscountDsc
    ''' below hold the amount and text that go with it.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim InvoiceLineModel As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK 
            If InvoiceLineModel Is Nothing Then Return Nothing
            Return InvoiceLineModel.DiscountCodeID 
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_DiscountCodeID", LabelText) Then
                LabelText = GalsaniaLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return LabelText
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DirectCast(Me, UpdateableViewModel).ViewMode = 0 Then
                        ' With ViewMode 0, the field is hidden when the line carries no discount
                        ' code.
                        If Not Me.Term1InvoiceLineID_DiscountCodeID.HasValue Then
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
    ''' Discount code amount. It is 0D when no invoice line is linked.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim InvoiceLineModel As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK 
            If InvoiceLineModel Is Nothing Then Return Nothing
            Return InvoiceLineModel.DiscountCodeAmt 
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_DiscountCodeAmt", FormattedValue) Then
                ' Currency text, unless a per-user format exists under
                ' Term1InvoiceLineID_DiscountCodeAmt.
                FormattedValue = String.Format("{0:c}", Me.Term1InvoiceLineID_DiscountCodeAmt)
            End If
            Return FormattedValue
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_DiscountCodeAmt", LabelText) Then
                LabelText = GalsaniaLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return LabelText
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DirectCast(Me, UpdateableViewModel).ViewMode = 0 Then
                        ' The amount is hidden on exact zero in ViewMode 0, independently of
                        ' whether DiscountCodeID has a value.
                        If Me.Term1InvoiceLineID_DiscountCodeAmt = 0D Then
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
    ''' Free-text discount description, limited to 255 characters by the attribute's MaxLength.
    ''' Being a String, it yields Nothing rather than an empty string when no invoice line is
    ''' linked.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc As String
        Get
            ' Design mode returns a readable placeholder string instead of reading the lookup.
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            Dim InvoiceLineModel As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK 
            If InvoiceLineModel Is Nothing Then Return Nothing
            Return InvoiceLineModel.DiscountDsc 
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_DiscountDsc", LabelText) Then
                ' The key is "DiscountDsc" but the second argument is "Discount". Most other
                ' labels here pass a spaced copy of the key.
                LabelText = GalsaniaLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return LabelText
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DirectCast(Me, UpdateableViewModel).ViewMode = 0 Then
                        ' Visual Basic's string = treats Nothing as equal to "". So a blank
                        ' description and a missing invoice line both hide the field when ViewMode
                        ' is 0.
                        If Me.Term1InvoiceLineID_DiscountDsc = "" Then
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
    ''' One-character code for the kind of sibling discount, with MaxLength 1. The Formatted
    ''' property below recognises only "P" and "V".
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType As String
        Get
            ' Design mode returns "P", so the designer shows the Percentage text.
            If Bootstrapper.IsDesignMode Then Return "P"
            Dim InvoiceLineModel As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK 
            If InvoiceLineModel Is Nothing Then Return Nothing
            Return InvoiceLineModel.SiblingDiscountType 
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' The code is translated only when no per-user formatted text exists for
            ' Term1InvoiceLineID_SiblingDiscountType.
            If Not UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscountType", FormattedValue) Then
                ' A missing invoice line makes the code Nothing, and this branch turns it into
                ' empty text before the Select.
                If Me.Term1InvoiceLineID_SiblingDiscountType Is Nothing Then
                    FormattedValue = ""
                Else
                    ' Maps "P" to "Percentage" and "V" to "Value". These texts are fixed and do
                    ' not pass through GalsaniaLanguage.
                    Select Case Me.Term1InvoiceLineID_SiblingDiscountType
                        Case "P"
                            FormattedValue = "Percentage"
                        Case "V"
                            FormattedValue = "Value"
                        ' Any other code, for example "X", gives empty text rather than echoing
                        ' the raw code.
                        Case Else
                            FormattedValue = ""
                    End Select
                End If
            End If
            Return FormattedValue
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscountType", LabelText) Then
                LabelText = GalsaniaLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return LabelText
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DirectCast(Me, UpdateableViewModel).ViewMode = 0 Then
                        ' As with DiscountDsc, Nothing compares equal to "" here, so in ViewMode 0
                        ' a missing line or a blank code hides the field. An unrecognised code
                        ' such as "X" is still shown, although its Formatted text is empty.
                        If Me.Term1InvoiceLineID_SiblingDiscountType = "" Then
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
    ''' Visibility of the Percentage choice for the sibling discount type. It has no value-based
    ''' rule, so Notspecified shows it. Only an explicit Hide, or an enum value outside the three
    ''' handled, removes it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the field-level Visible properties, ViewMode is not consulted here.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Same rule as the Percentage choice, under its own key ending in _Value, so each option can
    ''' be hidden separately.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountType_Value")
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
    ''' Single, not Decimal. With no invoice line, Return Nothing yields 0.0, and design mode yields
    ''' 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim InvoiceLineModel As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK 
            If InvoiceLineModel Is Nothing Then Return Nothing
            ' The lookup's Single is returned directly, with no conversion or rounding.
            Return InvoiceLineModel.SiblingDiscountValue 
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscountValue", FormattedValue) Then
                ' Plain "{0}" formatting adds no currency or percent sign. A value of 10 shows as
                ' "10" whether SiblingDiscountType is "P" or "V", so the type field is needed to
                ' read it.
                FormattedValue = String.Format("{0}", Me.Term1InvoiceLineID_SiblingDiscountValue)
            End If
            Return FormattedValue
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim LabelText As String = ""
            ' The caption key is "SiblingDiscountValue", and a per-user label under the full
            ' property name takes precedence. No _Visible companion exists for this value, so its
            ' visibility is not decided in this class part.
            If Not UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscountValue", LabelText) Then
                LabelText = GalsaniaLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return LabelText
        End Get
    End Property


End Class
End Namespace
